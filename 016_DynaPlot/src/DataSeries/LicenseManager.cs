/*
 * Keeps a per-product license record in the local-machine registry and turns it back into an
 * edition number. The registry path and value names are built at run time, with the path's middle
 * part made from the product GUID encrypted with itself. The license code has two layers. The
 * inner layer, made by ComputeCheckCode, encodes an edition number and encrypts it with key
 * material mixed from LicenseKey, MachineKey, UserKey and the product text. The outer layer, added
 * by SaveLicense and removed by TryLoadLicense, encrypts every stored value with the GUID bytes.
 * ReadLicenseCode and GetStatusMessage give the expected edition only while the three key strings
 * match those used when the code was computed.
 */
using System;
using System.Windows.Forms;
using DynaPlot;

namespace DataSeries
{
    internal enum StoreAction
    {
        NEW,
        PATCH,
        PUSH
    }

    internal class LicenseManager
    {
        /// <summary>
        /// An edition e is encoded as 361*e + 11. For example, edition 2 becomes 733, and decoding
        /// gives (733 - 11) / 361 = 2.
        /// </summary>
        private const int CodeFactor = 361;
        private const int CodeOffset = 11;

        private string installDateValueName;
        private string licenseKeyValueName;
        private string machineKeyValueName;
        private string userKeyValueName;
        private string licenseCodeValueName;
        private string registryPathPrefix;
        private string registryPathSuffix;
        /// <summary>
        /// This is set to the product GUID itself, so the same 16 bytes serve as both data and key
        /// in BuildRegistryPath and as the outer cipher key for every stored value.
        /// </summary>
        private Guid cipherKeyGuid;

        internal string LicenseKey;
        internal string MachineKey;
        internal string UserKey;

        private DateTime installDate;
        /// <summary>
        /// This holds the inner-layer value, still encrypted with the key material. It is set by
        /// TryLoadLicense or Initialize and is zero until one of them runs.
        /// </summary>
        private int licenseCode;
        private Guid productGuid;

        internal LicenseManager(Guid productId)
        {
            productGuid = productId;
            cipherKeyGuid = productId;
            registryPathPrefix = DynaPlot.Text.TextShifter.ShiftCharacters("", 1540283329);
            registryPathSuffix = DynaPlot.Text.TextShifter.ShiftCharacters("", 703712894);
            installDateValueName = DynaPlot.Text.TextShifter.ShiftCharacters("", 1219375562);
            licenseKeyValueName = DynaPlot.Text.TextShifter.ShiftCharacters("", 1832016447);
            machineKeyValueName = DynaPlot.Text.TextShifter.ShiftCharacters("", 411857306);
            userKeyValueName = DynaPlot.Text.TextShifter.ShiftCharacters("", 967301155);
            licenseCodeValueName = DynaPlot.Text.TextShifter.ShiftCharacters("", 1375094608);
            // The keys start empty rather than null because BuildKeyMaterial and SaveLicense read
            // their lengths and characters.
            LicenseKey = "";
            MachineKey = "";
            UserKey = "";
        }

        // Format a GUID, the result is uppercase, and it is enclosed within curlies
        internal static string FormatGuid(Guid guid)
        {

            // Guid.ToString() gives the 36-character hyphenated form, so the result is always 38
            // characters long.
            return "{" + guid.ToString().ToUpper() + "}";
        }

        internal string BuildKeyMaterial()
        {
            string productText = FormatGuid(productGuid);

            string licenseKey = LicenseKey;

            // The product text always adds 38 characters, so the source is never empty and taking
            // its first character never fails.
            string source = licenseKey + MachineKey + UserKey + productText;
            int licenseKeyLength = LicenseKey.Length;
            int machineKeyLength = MachineKey.Length;
            int userKeyLength = UserKey.Length;
            int productTextLength = productText.Length;

            int totalLength = licenseKeyLength + machineKeyLength + userKeyLength + productTextLength;

            string result = source.Substring(0, 1);

            // Each output character is the source character XORed with the previous output
            // character, not the previous source character, so every position depends on all
            // earlier ones. For example, "AB" gives 'A' and then 66 ^ 65 = 3.
            for (int index = 1; index < totalLength; index++)
            {
                int sourceChar = Convert.ToInt32(source[index]);
                int previousChar = Convert.ToInt32(result[index - 1]);

                char mixedChar = Convert.ToChar(sourceChar ^ previousChar);

                result += mixedChar;
            }

            return result;
        }


        bool IsValidCode(int value)
        {
            // Integer division maps a whole band of 361 values to one code. For example, 733 and
            // 800 both give 2.
            int code = (value - CodeOffset) / CodeFactor;

            switch (code)
            {
                case 1:
                case 2:
                case 3:
                case 4:
                case 5:
                case 6:
                case 7:
                case 8:
                    return true;
                default:
                    // 0x66a9 is accepted as well, and it is the same value DecodeCode returns for
                    // invalid input.
                    if (code == 0x66a9) return true;
                    break;
            }

            return false;
        }


        int EncodeCode(int code)
        {
            int encoded = CodeFactor * code + CodeOffset;
            return encoded;
        }


        int DecodeCode(int value)
        {
            if (IsValidCode(value) == true)
            {
                int code = (value - CodeOffset) / CodeFactor;

                return code;
            }

            // Returning the same value that IsValidCode accepts means callers cannot tell an
            // invalid input apart from a stored 0x66a9.
            return 0x66a9; // 26265
        }

        byte[] StringToBytes(string text)
        {
            byte[] bytes = new byte[(uint) text.Length];

            for (int index = 0; index < text.Length; index++)
                bytes[index] = (byte) (text[index]);

            return bytes;
        }


        string BytesToString(byte[] bytes)
        {
            string text = new String(' ', 0);

            for (int index = 0; index < bytes.GetLength(0); index++)
            {
                text += (char) (bytes[index]);
            }

            return text;
        }

        byte[] IntToBytes(int value)
        {
            byte[] bytes = new byte[4];

            // The bytes come out little-endian. For example, 0x12345678 gives 78 56 34 12. For
            // index 3 the mask is negative and the shift is arithmetic, but the byte cast drops
            // the sign-extended bits.
            for (int mask = 0x000000ff,
                index = 0;
                index < 4;
                mask <<= 8, index++)
            {
                bytes[index] = (byte) ((value & mask)
                                       >> (8*index));
            }

            return bytes;
        }

        int BytesToInt(byte[] bytes)
        {
            int value = 0;

            for (int index = 0; index < 4; index++)
                value += (((int) (bytes[index]) << ((index*8) & 0x1f)));

            return value;
        }

        /// <summary>
        /// Runs ComputeCheckCode's steps in reverse order: decrypt with the current key material,
        /// then decode. Changing any key string after the code was computed changes the result,
        /// which usually falls back to 0x66a9.
        /// </summary>
        internal int ReadLicenseCode()
        {
            string keyMaterial = BuildKeyMaterial();

            byte[] codeBytes = IntToBytes(licenseCode);

            byte[] keyBytes = StringToBytes(keyMaterial);

            byte[] plainBytes;
            
            XorCipher.
                DecryptBytes(codeBytes, codeBytes.GetLength(0), out plainBytes,
                             keyBytes, keyBytes.GetLength(0));

            int plainCode = BytesToInt(plainBytes);

            return DecodeCode(plainCode);
        }

        /// <summary>
        /// Encodes the edition and encrypts its four bytes with the key material. The result is the
        /// inner-layer value that Initialize stores in licenseCode.
        /// </summary>
        internal int ComputeCheckCode(int edition)
        {
            int encodedCode = EncodeCode(edition);

            string keyMaterial = BuildKeyMaterial();

            byte[] codeBytes = IntToBytes(encodedCode);

            byte[] keyBytes = StringToBytes(keyMaterial);
            byte[] encryptedBytes;
            
            XorCipher.
                EncryptBytes(codeBytes, codeBytes.GetLength(0), out encryptedBytes,
                             keyBytes, keyBytes.GetLength(0));

            byte[] resultBytes = encryptedBytes;
            int checkCode = BytesToInt(resultBytes);

            return checkCode;
        }

        private string ShiftDown(string text)
        {
            string result = new String(' ', 0);

            // Lowers every character code by one. It is applied to each stored name just before
            // the registry uses it.
            for (int index = 0; index < text.Length; index++)
                result += (char) (Convert.ToInt32(text[index]) - 1);

            return result;
        }

        private string BuildRegistryPath()
        {
            byte[] productBytes = productGuid.ToByteArray();
            byte[] cipherKey = cipherKeyGuid.ToByteArray();

            byte[] encryptedBytes;
            XorCipher.
                EncryptBytes(productBytes, productBytes.GetLength(0), out encryptedBytes,
                             cipherKey, cipherKey.GetLength(0));

            // new Guid(byte[]) needs exactly 16 bytes, so the encrypted output must keep the input
            // length.
            Guid encryptedGuid = new Guid(encryptedBytes);
            string guidText = FormatGuid(encryptedGuid);

            string prefix = ShiftDown(registryPathPrefix);
            string middle = guidText;
            string suffix = ShiftDown(registryPathSuffix);

            string registryPath = prefix + middle + suffix;

            return registryPath;
        }


        internal bool TryLoadLicense()
        {
            string registryPath = BuildRegistryPath();

            int storedDate;
            int storedCode;

            // A nonzero return from any of the five reads ends the method with false. All fields
            // are assigned only after every read succeeds, so a failed load leaves the object's
            // state unchanged.
            if (RegistryHelper.TryReadInt(
                Microsoft.Win32.Registry.LocalMachine, registryPath,
                ShiftDown(installDateValueName),
                out storedDate) != 0)
                return false;

            byte[] storedUserKey;
            if (RegistryHelper.TryReadBinary(
                Microsoft.Win32.Registry.LocalMachine, registryPath, ShiftDown(userKeyValueName),
                out storedUserKey) != 0)
                return false;

            byte[] storedMachineKey;
            if (RegistryHelper.TryReadBinary(
                Microsoft.Win32.Registry.LocalMachine, registryPath, ShiftDown(machineKeyValueName),
                out storedMachineKey) != 0)
                return false;

            byte[] storedLicenseKey;
            if (RegistryHelper.TryReadBinary(
                Microsoft.Win32.Registry.LocalMachine, registryPath, ShiftDown(licenseKeyValueName),
                out storedLicenseKey) != 0)
                return false;

            if (RegistryHelper.TryReadInt(
                Microsoft.Win32.Registry.LocalMachine, registryPath, ShiftDown(licenseCodeValueName),
                out storedCode) != 0)
                return false;

            byte[] cipherKey = cipherKeyGuid.ToByteArray();

            byte[] licenseKeyBytes;
            // Each binary value is decrypted with the raw GUID bytes, which removes only the outer
            // layer. The licenseCode produced below stays under its key-material layer.
            XorCipher.DecryptBytes(storedLicenseKey, storedLicenseKey.GetLength(0),
                                   out licenseKeyBytes, cipherKey,
                                   cipherKey.GetLength(0));

            LicenseKey = BytesToString(licenseKeyBytes);

            byte[] machineKeyBytes;
            XorCipher.DecryptBytes(storedMachineKey, storedMachineKey.GetLength(0),
                                   out machineKeyBytes, cipherKey,
                                   cipherKey.GetLength(0));

            MachineKey = BytesToString(machineKeyBytes);

            byte[] userKeyBytes;
            XorCipher.DecryptBytes(storedUserKey, storedUserKey.GetLength(0),
                                   out userKeyBytes, cipherKey,
                                   cipherKey.GetLength(0));

            UserKey = BytesToString(userKeyBytes);

            byte[] encryptedCode = IntToBytes(storedCode);

            byte[] codeBytes;
            XorCipher.DecryptBytes(encryptedCode, encryptedCode.GetLength(0),
                                   out codeBytes, cipherKey,
                                   cipherKey.GetLength(0));

            licenseCode = BytesToInt(codeBytes);

            byte[] encryptedDate = IntToBytes(storedDate);

            byte[] dateBytes;
            XorCipher.DecryptBytes(encryptedDate, encryptedDate.GetLength(0),
                                   out dateBytes, cipherKey,
                                   cipherKey.GetLength(0));

            int dateSeconds = BytesToInt(dateBytes);

            // The stored date is whole seconds since 1970, so any sub-second part saved earlier is
            // lost here.
            installDate = FromUnixTime(dateSeconds);

            return true;
        }

        /// <summary>
        /// Mirrors TryLoadLicense: the same outer encryption with the GUID bytes and the same path
        /// and names. It returns true whatever the writes do.
        /// </summary>
        bool SaveLicense()
        {
            string registryPath = BuildRegistryPath();

            byte[] cipherKey = cipherKeyGuid.ToByteArray();

            byte[] licenseKeyBytes = StringToBytes(LicenseKey);
            byte[] encryptedLicenseKey;

            XorCipher.EncryptBytes(licenseKeyBytes, licenseKeyBytes.GetLength(0),
                                   out encryptedLicenseKey, cipherKey,
                                   cipherKey.GetLength(0));

            byte[] machineKeyBytes = StringToBytes(MachineKey);
            byte[] encryptedMachineKey;
            XorCipher.EncryptBytes(machineKeyBytes, machineKeyBytes.GetLength(0),
                                   out encryptedMachineKey, cipherKey,
                                   cipherKey.GetLength(0));

            byte[] userKeyBytes = StringToBytes(UserKey);
            byte[] encryptedUserKey;
            XorCipher.EncryptBytes(userKeyBytes, userKeyBytes.GetLength(0),
                                   out encryptedUserKey, cipherKey,
                                   cipherKey.GetLength(0));

            byte[] codeBytes = IntToBytes(licenseCode);
            byte[] encryptedCode;
            XorCipher.EncryptBytes(codeBytes,
                                   codeBytes.GetLength(0), out encryptedCode,
                                   cipherKey, cipherKey.GetLength(0));

            int storedCode = BytesToInt(encryptedCode);

            // The date is converted to seconds before encryption so it fits the same four-byte
            // integer format as the code.
            byte[] dateBytes = IntToBytes(ToUnixTime(installDate));
            byte[] encryptedDate;
            XorCipher.EncryptBytes(dateBytes,
                                   dateBytes.GetLength(0), out encryptedDate,
                                   cipherKey, cipherKey.GetLength(0));

            int storedDate = BytesToInt(encryptedDate);

            RegistryHelper.WriteInt(
                Microsoft.Win32.Registry.LocalMachine, registryPath,
                ShiftDown(installDateValueName), storedDate);

            RegistryHelper.WriteInt(
                Microsoft.Win32.Registry.LocalMachine, registryPath,
                ShiftDown(licenseCodeValueName), storedCode);

            RegistryHelper.WriteBinary(
                Microsoft.Win32.Registry.LocalMachine, registryPath,
                ShiftDown(licenseKeyValueName), encryptedLicenseKey);

            RegistryHelper.WriteBinary(
                Microsoft.Win32.Registry.LocalMachine, registryPath,
                ShiftDown(machineKeyValueName), encryptedMachineKey);

            RegistryHelper.WriteBinary(
                Microsoft.Win32.Registry.LocalMachine, registryPath,
                ShiftDown(userKeyValueName), encryptedUserKey);

            return true;
        }

        internal int GetDaysSinceInstall()
        {
            DateTime now = DateTime.Now;

            TimeSpan elapsed = now - installDate;

            // TimeSpan.Days counts whole days only, truncating toward zero, so 47 hours gives 1.
            // The result is negative if installDate is later than now.
            return elapsed.Days;
        }

        internal string GetStatusMessage()
        {
            string message;

            int code = ReadLicenseCode();

            // Codes 1 to 8 each get a fixed label. Any other code, including the 0x66a9 fallback,
            // reaches the default label. In C# the order of the case labels does not change which
            // one matches.
            switch (code)
            {
                case 4:
                    message = "Xeno Canto EE";
                    break;
                case 5:
                    message = "Aves EE";
                    break;
                case 6:
                    message = "TinaM (R) II";
                    break;
                case 7:
                    message = "XCAVES Guide De Terrain";
                    break;
                default:
                    message = "Obtafennet";
                    break;
                case 1:
                    message = "XC Public";
                    break;
                case 2:
                    message = "VogelWarte";
                    break;
                case 3:
                    message = "AAG";
                    break;
                case 8:
                    message = "ObtafenVanDorritor";
                    break;
            }

            return message;
        }

        internal void Initialize()
        {
            // Edition 2 is encoded as 733 before encryption. The key strings must already hold
            // their final values, because ReadLicenseCode later rebuilds the same key material to
            // undo this step.
            licenseCode = ComputeCheckCode(0x02);
            installDate = DateTime.Now;

            SaveLicense();
        }

        int ToUnixTime(DateTime date)
        {
            DateTime value = date;
            // The epoch has an unspecified Kind and subtraction ignores Kind, so a local time
            // gives local seconds since 1970. The cast truncates fractions, and counts above
            // int.MaxValue do not fit.
            DateTime epoch = new DateTime(1970, 1, 1, 0, 0, 0, 0);
            TimeSpan span = value - epoch;
            double seconds = span.TotalSeconds;
            return (int) seconds;
        }

        DateTime FromUnixTime(int seconds)
        {
            // This overload takes days, hours, minutes and seconds, so the whole value goes into
            // the seconds field.
            TimeSpan span = new TimeSpan(0, 0, 0, seconds);
            DateTime epoch = new DateTime(1970, 1, 1, 0, 0, 0, 0);
            DateTime result = epoch + span;

            return result;
        }
    }
}
