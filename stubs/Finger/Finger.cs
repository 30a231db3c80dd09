// Stands in for FingerComLib.Finger, the fingerprint reader's COM object that BRL.Security Fingerprint calls.
// No reader is attached here: every call answers NoDevice, captures no image or feature and makes
// no key or fingerprint file.
namespace FingerComLib
{
    public class Finger
    {
        /// <summary>What each call answers: no fingerprint reader is attached.</summary>
        public const int NoDevice = -1;

        public int GetFinger(byte[] image, byte[] feature) { return NoDevice; }

        public int TiDisplayImage(int handle, int height, int width, byte[] image) { return NoDevice; }

        public int TiBioKeyEnc(int keyLength, short securityLevel, byte[] image, byte[] feature, byte[] key, ref int keyLengthOut)
        {
            keyLengthOut = 0;
            return NoDevice;
        }

        public int TiBioKeyDec(byte[] fingerKey, int fingerKeyLength, byte[] image, byte[] feature, byte[] key, ref int keyLength)
        {
            keyLength = 0;
            return NoDevice;
        }

        public int TiBioVaultChange(byte[] globalKey, ulong globalKeyLength, byte[] globalImage, byte[] globalFeature,
            byte[] image, byte[] feature, byte[] key, ref int keyLength)
        {
            keyLength = 0;
            return NoDevice;
        }

        public int CreateFingerDat(string datFile, uint flag, byte[] user, byte[] password, byte[] domain,
            byte[] firstKey, byte[] secondKey, byte[] firstFeature, byte[] secondFeature, byte state,
            int passwordLength, int domainLength, int firstKeyLength, int secondKeyLength, byte[] result)
        {
            return NoDevice;
        }
    }
}
