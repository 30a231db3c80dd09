// Stands in for CheckLib.CheckComClass, the COM object through which BRL.Security SecurityDisk hands
// settings (active flag, user, fingerprint feature, USB key id) to the file-security driver. There
// is no driver here: nothing is set, and the calls that answer report Failed.
namespace CheckLib
{
    public class CheckComClass
    {
        /// <summary>What the setters answer: no security driver takes the setting (BRL.Security reads 1 as failure).</summary>
        public const int Failed = 1;

        public void ActiveSetIni(int active) { }
        public void CreateIniFile(string user, string name) { }
        public int SetPfinFfin(byte[] feature) { return Failed; }
        public int SetIni(string user, string name, int flag) { return Failed; }
        public int SetUsbUUID(byte[] usbId) { return Failed; }
    }
}
