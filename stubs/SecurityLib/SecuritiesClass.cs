// Stands in for SecurityLib.SecuritiesClass, the encrypted security disk's COM object that BRL.Security
// SecurityDisk calls. There is no disk driver here: no disk is created or loaded (each answers
// Failed) and the loaded disk's info is empty.
namespace SecurityLib
{
    public class SecuritiesClass
    {
        /// <summary>What LoadDisk and CreateSafeDiskFile answer (BRL.Security reads 1 as failure).</summary>
        public const uint Failed = 1;

        public void InitCondition(string condition, string drive) { }
        public void CloseDisk() { }
        public uint LoadDisk(byte[] key, string diskPath) { return Failed; }
        public uint CreateSafeDiskFile(string drive, uint size, string diskPath, byte[] key) { return Failed; }

        /// <summary>"drive|..." of the loaded disk; empty, as none is loaded.</summary>
        public void GetWDiskInfo(ref string info) { info = ""; }
    }
}
