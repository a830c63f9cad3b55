/*
 * Encrypts and decrypts text with RSA using the embedded c512Key and PKCS#1 v1.5 padding.
 * EncryptRSA cuts the text into EncryptLen-character chunks, encrypts each chunk as UTF-16 bytes
 * and concatenates the Base64 blocks with no separator. DecryptRSA cuts its input every DecryptLen
 * characters, so it reads only output made with the same key and chunk sizes. The Short variants
 * handle a single block with no splitting.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

using System.Security.Cryptography;

namespace CommonTools
{
    /// <summary>
    /// Třída pro RSA šifrovací algoritmus 
    /// </summary>
    public class CryptoRSA
    {
        /// <summary>
        /// Šifrovací klíč pro RSA šifrování
        /// </summary>
        const string cRSAKey_SMP =
        @"<RSAKeyValue> 
            <Modulus>MODULUS_PLACEHOLDER</Modulus>
            <Exponent>EXPONENT_PLACEHOLDER</Exponent>
            <P>P_PLACEHOLDER</P>
            <Q>Q_PLACEHOLDER</Q>
            <DP>DP_PLACEHOLDER</DP>
            <DQ>DQ_PLACEHOLDER</DQ>
            <InverseQ>INVERSEQ_PLACEHOLDER</InverseQ>
            <D>D_PLACEHOLDER</D>
          </RSAKeyValue>";

        const string c512Key =
            @"<RSAKeyValue>
            <Modulus>02OPF4+L9UzLAjA3ix33nGae9ApFDLbPxXCgG3n7rMcQ1Lc/Cr0bIiXcM2zJ7a0GeLjhIO7S69TiLn2w7ReCPQ==</Modulus>
            <Exponent>AQAB</Exponent>
            <P>2aLMPG/ZGcaFi17iSGrjjWWlsWTrIHY3jQNDrn5+8Is=</P>
            <Q>+KbaZ3LJHtfj1bilqyAzJahJiAqfygl1o5/83mZ4qVc=</Q>
            <DP>zXcUujoeDGePzHRXzWacTfGY7FEKaisxZr+eNi7WSOE=</DP>
            <DQ>SlwjrpIuQVIQ6aZJrQ55HUbhjpSWyqXfj2pWBfChHws=</DQ>
            <InverseQ>lq8C0mCW+L7ZTAehgM3BGCx7nHER9IFGly/afkNSje8=</InverseQ>
            <D>BcBEqVhvb1oKf+G98Rv8m5WzJ2KMJF9o4a9Bu92iuj2XiQMHpZytovXix4x/RKlgVZxs4oecUCz4SJh+PXZYxQ==</D>
          </RSAKeyValue>";

        /// <summary>
        /// 16 characters are 32 UTF-16 bytes, which must fit one RSA block together with its
        /// padding. DecryptLen must equal the Base64 length of one encrypted block, which is
        /// 4*ceil(n/3) characters for an n-byte block.
        /// </summary>
        const int EncryptLen = 16;
        const int DecryptLen = 88;

        string EncryptRSAShort(string txt)
        {
            using (RSACryptoServiceProvider rsa = new RSACryptoServiceProvider())
            {
                // The key XML includes the private parts, so the same provider can both encrypt
                // and decrypt.
                rsa.FromXmlString(c512Key);

                byte[] btext = Encoding.Unicode.GetBytes(txt);
                // false selects PKCS#1 v1.5 padding; Encrypt throws when the bytes exceed what one
                // block holds, so this method suits only short text.
                byte[] etext = rsa.Encrypt(btext, false);
                return Convert.ToBase64String(etext);
            }
        }

        string DecryptRSAShort(string txt)
        {
            using (RSACryptoServiceProvider rsa = new RSACryptoServiceProvider())
            {
                rsa.FromXmlString(c512Key);

                byte[] btext = Convert.FromBase64String(txt);
                byte[] etext = rsa.Decrypt(btext, false);
                return Encoding.Unicode.GetString(etext);
            }
        }


        public string EncryptRSA(string txt)
        {
            using (RSACryptoServiceProvider rsa = new RSACryptoServiceProvider())
            {
                rsa.FromXmlString(c512Key);

                string ret = "";

                // Example: 40 characters give chunks of 16, 16 and 8, hence three Base64 blocks;
                // an empty string gives no chunks and returns "".
                foreach (string s in ToStringArray(txt, EncryptLen))
                {
                    byte[] btext = Encoding.Unicode.GetBytes(s);
                    byte[] etext = rsa.Encrypt(btext, false);
                    ret += Convert.ToBase64String(etext);
                }

                return ret;
            }
        }

        public string DecryptRSA(string txt)
        {
            using (RSACryptoServiceProvider rsa = new RSACryptoServiceProvider())
            {
                rsa.FromXmlString(c512Key);

                string ret = "";

                foreach(string s in ToStringArray(txt, DecryptLen))
                {
                    byte[] btext = Convert.FromBase64String(s);
                    byte[] etext = rsa.Decrypt(btext, false);
                    // Each block decodes to the UTF-16 text of one chunk, and the chunks are
                    // appended in order to rebuild the input.
                    ret += Encoding.Unicode.GetString(etext);
                }

                return ret;
            }
        }

        /// <summary>
        /// Splits txt into consecutive pieces of lenght characters, with the last piece shorter.
        /// Substring throws ArgumentOutOfRangeException once fewer than lenght characters remain,
        /// and that catch adds the remainder and ends the loop. Any other exception returns null.
        /// </summary>
        string[] ToStringArray(string txt, int lenght)
        {
            List<string> lst = new List<string>();

            int start = 0;
            int end = txt.Length;
            while (start < end)
            {
                try
                {
                    lst.Add(txt.Substring(start, lenght));
                    start += lenght;
                }
                catch (ArgumentOutOfRangeException)
                {
                    lst.Add(txt.Substring(start));
                    start = end;
                }
                catch
                {
                    return null;
                }
            }

            return lst.ToArray();
        }
    }
}
