/*
 * XORs each byte with a key byte whose index then advances by one plus the plaintext byte, modulo
 * keyLength. DecryptBytes advances by the recovered output byte, so it reverses EncryptBytes when
 * given the same key and lengths.
 */
namespace DataSeries
{
	internal class XorCipher
	{
		
		internal static void EncryptBytes(byte[] input, int length, out byte[] output, byte[] key, int keyLength)
		{
			int keyIndex = 0;
			output = new byte[length];
			for (int i = 0; i<length; i++)
			{
				output[i] = (byte)(input[i]^key[keyIndex]);
				keyIndex = (keyIndex+1+input[i])%keyLength;
			}
		}

		
		internal static void DecryptBytes(byte[] input, int length, out byte[] output, byte[] key, int keyLength)
		{
			int keyIndex = 0;
			output = new byte[length];
			for (int i = 0; i<length; i++)
			{
				output[i] = (byte)(input[i]^key[keyIndex]);
				keyIndex = (keyIndex+1+output[i])%keyLength;
			}
		}
	}
}
