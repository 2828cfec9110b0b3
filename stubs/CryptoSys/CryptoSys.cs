// Stand-in for CryptoSys API (diCrSysAPINet, namespace CryptoSysAPI), which can't be had here: Blowfish
// in CBC mode without padding and hex conversion, handing the cipher work on to BouncyCastle.
using System;
using System.Text;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Engines;
using Org.BouncyCastle.Crypto.Modes;
using Org.BouncyCastle.Crypto.Parameters;

namespace CryptoSysAPI
{
    public enum Mode { CBC = 1 }

    public class Blowfish
    {
        // The stand-in's error codes: 0 is success.
        const int BadKeyLength = 33, BadIvLength = 35;

        public static Blowfish Instance() => new Blowfish();

        public int ErrCode { get; private set; }

        public int InitEncrypt(byte[] key, Mode mode, byte[] iv)
        {
            ErrCode = Check(key, iv);
            return ErrCode;
        }

        // Encrypts whole 8-byte blocks; an empty array on error, as CryptoSys gives.
        public static byte[] Encrypt(byte[] input, byte[] key, Mode mode, byte[] iv)
        {
            if (Check(key, iv) != 0 || input.Length % 8 != 0) return new byte[0];
            var c = Cipher(true, key, iv);
            var output = new byte[input.Length];
            for (int i = 0; i < input.Length; i += 8) c.ProcessBlock(input, i, output, i);
            return output;
        }

        static int Check(byte[] key, byte[] iv) =>
            key == null || key.Length < 4 || key.Length > 56 ? BadKeyLength : iv == null || iv.Length != 8 ? BadIvLength : 0;

        static IBlockCipher Cipher(bool encrypt, byte[] key, byte[] iv)
        {
            var c = new CbcBlockCipher(new BlowfishEngine());
            c.Init(encrypt, new ParametersWithIV(new KeyParameter(key), iv));
            return c;
        }
    }

    public class Cnv
    {
        public static string ToHex(byte[] binaryData) => BitConverter.ToString(binaryData).Replace("-", "");

        // The string's ANSI (Windows-1252) bytes in hex.
        public static string ToHex(string s) => ToHex(Encoding.GetEncoding(1252).GetBytes(s));
    }
}
