/*
 * Encrypts and decrypts strings, byte arrays and files with AES in CBC mode, using a key made from
 * the UTF-8 bytes of a string, and computes MD5 hex digests. The random variants draw a fresh
 * 16-byte IV on each call, called a salt here, and store it in front of the ciphertext so that
 * decryption can split it off again. The string forms add Base64 on top of that. File encryption
 * cuts the input into 4096-byte chunks and encrypts each chunk on its own, so an encrypted file is
 * a run of independent IV-plus-ciphertext records, which the decrypting methods read back in
 * 4128-byte pieces. The NoRandom variants use one fixed IV and write bare ciphertext chunks of up
 * to 4112 bytes, and the random file methods go through stream-returning overloads that hold the
 * whole result in memory.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using Newtonsoft.Json;

namespace SecurityClient
{
    public class SecurityService 
    {
        /// <summary>
        /// Byte length of the random prefix. It doubles as the AES IV, so it must stay 16, the AES
        /// block size, or setting aes.IV throws. The 4096 + 16 + saltLength record size in
        /// decryptFileRandom also depends on it.
        /// </summary>
        private static int saltLength = 16;
        /// <summary>
        /// Fixed IV for the NoRandom methods. Its UTF-8 bytes must number 16 to be accepted as an
        /// AES IV.
        /// </summary>
        private static String IV = "AAAAAAAAAAAAAAAA";

        /// <summary>
        /// Writes the dictionary as a JSON object whose properties are its keys, each with its
        /// string value.
        /// </summary>
        private static String serializeDictionary(Dictionary<String, String> dictionary)
        {
            return JsonConvert.SerializeObject(dictionary);
        }

        /// <summary>
        /// Reads a JSON object back into a string dictionary, reversing serializeDictionary.
        /// </summary>
        private static Dictionary<String, String> deSerializeDictionary(String upsModelString)
        {
            return JsonConvert.DeserializeObject<Dictionary<String, String>>(upsModelString);
        }

        /// <summary>
        /// Fills a new array of the given length from the platform's cryptographic random number
        /// generator. Each call gives different bytes, which is why repeated encryptions of the
        /// same input produce different output.
        /// </summary>
        private static byte[] generateSalt(int saltLength)
        {
            byte[] salt = new byte[saltLength];
            RandomNumberGenerator rng = RandomNumberGenerator.Create();
            rng.GetBytes(salt);

            return salt;
        }

        /// <summary>
        /// Copies the first saltLength bytes of input, which hold the prefix written by addSalt.
        /// Input shorter than saltLength throws IndexOutOfRangeException.
        /// </summary>
        private static byte[] extractSalt(int saltLength, byte[] input)
        {
            byte[] salt = new byte[saltLength];
            for (int i = 0; i < saltLength; i++)
            {
                salt[i] = input[i];
            }

            return salt;
        }

        /// <summary>
        /// Builds salt followed by input in a new array. For example, a 16-byte salt and 32 bytes
        /// of ciphertext give 48 bytes, with the salt at indexes 0–15 and the ciphertext at 16–47.
        /// </summary>
        private static byte[] addSalt(byte[] input, byte[] salt)
        {
            byte[] result = new byte[input.Length + salt.Length];
            for (int i = 0; i < salt.Length; i++)
            {
                result[i] = salt[i];
            }
            for (int i = salt.Length; i < input.Length + salt.Length; i++)
            {
                result[i] = input[i - salt.Length];
            }

            return result;
        }

        /// <summary>
        /// Returns everything after the first saltLength bytes. With the 48-byte example from
        /// addSalt it yields the 32 ciphertext bytes. Input shorter than saltLength gives a
        /// negative array size, which throws OverflowException.
        /// </summary>
        private static byte[] removeSalt(int saltLength, byte[] input)
        {
            byte[] output = new byte[input.Length - saltLength];
            for (int i = 0; i < input.Length - saltLength; i++)
            {
                output[i] = input[i + saltLength];
            }

            return output;
        }

        /// <summary>
        /// AES accepts only 16, 24 or 32 key bytes, so keys passed to the methods below must encode
        /// to one of those lengths in UTF-8, or assigning aes.Key throws. A key with multi-byte
        /// characters has more bytes than characters.
        /// </summary>
        private static byte[] getUTF8Bytes(String inputString)
        {
            return Encoding.UTF8.GetBytes(inputString);
        }

        /// <summary>
        /// Returns Base64 of the random IV followed by the CBC ciphertext of the UTF-8 text. PKCS7
        /// always adds 1 to 16 padding bytes, so 5 bytes of text become 16 bytes of ciphertext, 32
        /// with the prefix, and 44 Base64 characters.
        /// </summary>
        public static String encrypt(String inputString, String key)
        {
            byte[] salt = generateSalt(saltLength);

            byte[] inputBytes = Encoding.UTF8.GetBytes(inputString);

            Aes aes = Aes.Create();

            aes.Key = getUTF8Bytes(key);
            aes.IV = salt;
            aes.Padding = PaddingMode.PKCS7;
            aes.Mode = CipherMode.CBC;


            ICryptoTransform encryptor = aes.CreateEncryptor();
            byte[] cipherText = encryptor.TransformFinalBlock(inputBytes, 0, inputBytes.Length);


            // The prefix order matters, because decrypt reads the IV from the first saltLength
            // bytes.
            byte[] finalCipherText = addSalt(cipherText, salt);

            return Convert.ToBase64String(finalCipherText);
        }

        /// <summary>
        /// Byte-array counterpart of the string encrypt, without Base64. The result length is
        /// saltLength plus the input length rounded up to the next multiple of 16 above it, so a
        /// full 4096-byte chunk from the file methods gives 16 + 4112 = 4128 bytes.
        /// </summary>
        public static byte[] encrypt(byte[] inputBytes, String key)
        {
            byte[] salt = generateSalt(saltLength);

            Aes aes = Aes.Create();
            aes.Key = getUTF8Bytes(key);
            aes.IV = salt;
            aes.Padding = PaddingMode.PKCS7;
            aes.Mode = CipherMode.CBC;

            ICryptoTransform encryptor = aes.CreateEncryptor();
            byte[] cipherText = encryptor.TransformFinalBlock(inputBytes, 0, inputBytes.Length);

            return addSalt(cipherText, salt);
        }

        /// <summary>
        /// Encrypts with the fixed IV and no prefix, so the same key and input always give the same
        /// output. The result is only the padded ciphertext, 4112 bytes for a 4096-byte chunk. It
        /// writes the IV bytes to the console on every call.
        /// </summary>
        private static byte[] encryptNoRandom(byte[] inputBytes, String key)
        {
            Aes aes = Aes.Create();
            aes.Key = getUTF8Bytes(key);
            aes.IV = getUTF8Bytes(IV);
            printBytes(aes.IV);

            aes.Padding = PaddingMode.PKCS7;
            aes.Mode = CipherMode.CBC;

            ICryptoTransform encryptor = aes.CreateEncryptor();
            byte[] cipherText = encryptor.TransformFinalBlock(inputBytes, 0, inputBytes.Length);

            return cipherText;
        }

        /// <summary>
        /// Writes each byte as a decimal number with no separator or newline, so the values run
        /// together in the console output.
        /// </summary>
        private static void printBytes(byte[] input)
        {
            for (int i = 0; i < input.Length; i++)
            {
                Console.Write((int)input[i]);
            }
        }

        /// <summary>
        /// Reverses the string encrypt: it Base64-decodes the input, takes the first 16 bytes as
        /// the IV and decrypts the rest. A wrong key or altered data usually fails the PKCS7
        /// padding check and throws CryptographicException, and invalid Base64 throws
        /// FormatException.
        /// </summary>
        public static String decrypt(String base64EncodedString, String key)
        {
            byte[] cipherTextWithSalt = Convert.FromBase64String(base64EncodedString);
            byte[] cipherText = removeSalt(saltLength, cipherTextWithSalt);
            byte[] salt = extractSalt(saltLength, cipherTextWithSalt);

            Aes aes = Aes.Create();
            aes.Key = getUTF8Bytes(key);
            aes.IV = salt;
            aes.Padding = PaddingMode.PKCS7;
            aes.Mode = CipherMode.CBC;

            ICryptoTransform decryptor = aes.CreateDecryptor();
            byte[] plainText = decryptor.TransformFinalBlock(cipherText, 0, cipherText.Length);

            return Encoding.UTF8.GetString(plainText);
        }

        /// <summary>
        /// Expects the layout produced by the byte-array encrypt, with the IV in the first
        /// saltLength bytes and the ciphertext after it. decryptFileRandom passes it one 4128-byte
        /// record at a time.
        /// </summary>
        public static byte[] decrypt(byte[] cipherTextWithSalt, String key)
        {
            byte[] cipherText = removeSalt(saltLength, cipherTextWithSalt);
            byte[] salt = extractSalt(saltLength, cipherTextWithSalt);

            Aes aes = Aes.Create();
            aes.Key = getUTF8Bytes(key);
            aes.IV = salt;
            aes.Padding = PaddingMode.PKCS7;
            aes.Mode = CipherMode.CBC;

            ICryptoTransform decryptor = aes.CreateDecryptor();
            byte[] plainText = decryptor.TransformFinalBlock(cipherText, 0, cipherText.Length);

            return plainText;
        }

        /// <summary>
        /// Reverses encryptNoRandom. cipherText must be the whole output of one encryptNoRandom
        /// call, a multiple of 16 bytes, because each chunk was padded on its own.
        /// </summary>
        private static byte[] decryptNoRandom(byte[] cipherText, String key)
        {
            Aes aes = Aes.Create();
            aes.Key = getUTF8Bytes(key);
            aes.IV = getUTF8Bytes(IV);
            printBytes(aes.IV);

            aes.Padding = PaddingMode.PKCS7;
            aes.Mode = CipherMode.CBC;

            ICryptoTransform decryptor = aes.CreateDecryptor();
            byte[] plainText = decryptor.TransformFinalBlock(cipherText, 0, cipherText.Length);

            return plainText;
        }

        /// <summary>
        /// Reads the file in 4096-byte chunks and writes each chunk's encrypt output into an
        /// in-memory stream, so a file of n bytes becomes ceil(n / 4096) independent records. For
        /// example, 5000 bytes give a 4128-byte record for the first 4096 bytes and a 16 + 912 =
        /// 928-byte record for the last 904. It returns null for an empty file, and otherwise
        /// returns the stream rewound to position 0, which the caller owns and closes.
        /// </summary>
        public static Stream encryptFileRandom(String inputFileName, String key)
        {
            BufferedStream bis = null;
            BufferedStream bos = null;
            FileStream fis = null;
            Stream encryptedStream = new MemoryStream();

            try
            {
                fis = File.Open(inputFileName, FileMode.Open, FileAccess.Read, FileShare.Read);
                long inputFileSize = fis.Length;
                
                if(inputFileSize > 0)
                {
                    bis = new BufferedStream(fis);

                    bos = new BufferedStream(encryptedStream);

                    // chunk counts the bytes still unread, and the loop stops once the file length
                    // has been consumed. The readBytes == 0 check also ends the loop if the file
                    // yields fewer bytes than its length reported.
                    for (long chunk = inputFileSize; chunk > 0; )
                    {
                        byte[] chunkBytes = new byte[4096];

                        int readBytes = bis.Read(chunkBytes, 0, 4096);
                        
                        if (readBytes == 0)
                            break;

                        // A short read is copied into an exact-size array so that padding is
                        // computed from the real data, not from the unused zero tail of the
                        // 4096-byte buffer.
                        if(readBytes < 4096)
                        {
                            byte[] lastChunk = new byte[readBytes];
                            for(int i = 0; i < readBytes; i++)
                            {
                                lastChunk[i] = chunkBytes[i];
                            }
                            byte[] encryptedChunkBytes = encrypt(lastChunk, key);
                            bos.Write(encryptedChunkBytes, 0, encryptedChunkBytes.Length);
                        }
                        else
                        {
                            byte[] encryptedChunkBytes = encrypt(chunkBytes, key);
                            bos.Write(encryptedChunkBytes, 0, encryptedChunkBytes.Length);
                        }

                        
                        chunk -= readBytes;
                    }
                    // bos is flushed but not closed, because closing a BufferedStream also closes
                    // the MemoryStream it wraps, and that is the stream being returned. Flush
                    // moves the buffered records into encryptedStream before it is rewound.
                    bos.Flush();
                }
                else
                {
                    return null;
                }
                
                encryptedStream.Position = 0;
                return encryptedStream;
            }
            catch (Exception e)
            {
                throw;
            }
            finally
            {
                if (bis != null)
                    bis.Close();
                if (fis != null)
                    fis.Close();
            }
        }

        /// <summary>
        /// Writes the encrypted form of inputFileName to outputFileName, creating or truncating it,
        /// by copying the in-memory stream from the two-argument overload in 4096-byte pieces. For
        /// an empty input file that overload returns null, and the BufferedStream constructor
        /// throws ArgumentNullException before the output file is opened.
        /// </summary>
        public static void encryptFileRandom(String inputFileName, String outputFileName, String key)
        {
            Stream encryptedStream = null;
            BufferedStream bis = null;
            BufferedStream bos = null;

            try
            {
                encryptedStream = encryptFileRandom(inputFileName, key);
                
                bis = new BufferedStream(encryptedStream);
                long encStreamSize = encryptedStream.Length;

                bos = new BufferedStream(new FileStream(outputFileName, FileMode.Create));

                // encStreamSize counts down the bytes of encryptedStream still to copy. Reads go
                // straight to encryptedStream, which starts at position 0.
                for (; encStreamSize > 0; )
                {
                    byte[] chunkBytes = new byte[4096];

                    int readBytes = encryptedStream.Read(chunkBytes, 0, 4096);
                    
                    // A short final read is copied to an exact-size array so that only the bytes
                    // actually read are written.
                    if (readBytes < 4096)
                    {
                        byte[] lastChunk = new byte[readBytes];
                        for (int i = 0; i < readBytes; i++)
                        {
                            lastChunk[i] = chunkBytes[i];
                        }
                        bos.Write(lastChunk, 0, lastChunk.Length);
                    }
                    else
                    {
                        bos.Write(chunkBytes, 0, chunkBytes.Length);
                    }
                    
                    encStreamSize -= readBytes;
                }
                bos.Flush();

            }
            catch (Exception e)
            {
                throw;
            }
            finally
            {
                // Closing bis also closes encryptedStream beneath it, and closing bos flushes the
                // remaining buffered bytes into the output file and closes it.
                if (bis != null)
                    bis.Close();
                if (encryptedStream != null)
                    encryptedStream.Close();
                if (bos != null)
                    bos.Close();
            }
        }

        /// <summary>
        /// Uses the same chunking as encryptFileRandom but calls encryptNoRandom and writes bare
        /// ciphertext straight to outputFileName. Each 4096-byte chunk becomes 4112 bytes, and a
        /// last chunk of r bytes becomes r rounded up to the next multiple of 16 above it. An empty
        /// input prints a message and leaves the output file untouched, since that file is only
        /// opened inside the size check.
        /// </summary>
        public static void encryptFileNoRandom(String inputFileName, String outputFileName, String key)
        {
            BufferedStream bis = null;
            BufferedStream bos = null;
            FileStream fis = null;

            try
            {
                fis = File.Open(inputFileName, FileMode.Open);
                long inputFileSize = fis.Length;

                if(inputFileSize > 0)
                {
                    bis = new BufferedStream(fis);
                    bos = new BufferedStream(new FileStream(outputFileName, FileMode.Create));

                    long encBytes = inputFileSize;
                    for (; encBytes > 0;)
                    {
                        byte[] chunkBytes = new byte[4096];

                        int readBytes = bis.Read(chunkBytes, 0, 4096);

                        if (readBytes == 0)
                            break;

                        if (readBytes < 4096)
                        {
                            byte[] lastChunk = new byte[readBytes];
                            for (int i = 0; i < readBytes; i++)
                            {
                                lastChunk[i] = chunkBytes[i];
                            }
                            byte[] encryptedChunkBytes = encryptNoRandom(lastChunk, key);
                            bos.Write(encryptedChunkBytes, 0, encryptedChunkBytes.Length);
                        }
                        else
                        {
                            byte[] encryptedChunkBytes = encryptNoRandom(chunkBytes, key);
                            bos.Write(encryptedChunkBytes, 0, encryptedChunkBytes.Length);
                        }

                        encBytes -= readBytes;
                    }
                }
                else
                {
                    Console.WriteLine("File size is zero");
                }
            }
            catch (Exception e)
            {
                throw;
            }
            finally
            {
                // bis wraps fis, so closing bis already closes the file, and the later fis.Close
                // is a repeat call.
                if (bis != null)
                    bis.Close();
                if (bos != null)
                    bos.Close();
                if (fis != null)
                    fis.Close();
            }
        }

        /// <summary>
        /// Decrypts inputFileName into outputFileName by copying the plaintext stream returned by
        /// decryptFileRandom(String, String) in 4096-byte pieces. No explicit Flush is needed
        /// because closing bos in finally flushes it.
        /// </summary>
        public static void decryptFileRandom(String inputFileName, String outputFileName, String key)
        {
            Stream decryptedStream = null;
            BufferedStream bis = null;
            BufferedStream bos = null;

            try
            {
                decryptedStream = decryptFileRandom(inputFileName, key);

                bis = new BufferedStream(decryptedStream);
                // The length comes from bis, which reports the length of the MemoryStream it
                // wraps. A null stream from an empty input would already have thrown in the
                // BufferedStream constructor.
                long decryptedStreamLength = bis.Length;

                bos = new BufferedStream(new FileStream(outputFileName, FileMode.Create));

                for (; decryptedStreamLength > 0; )
                {
                    byte[] chunkBytes = new byte[4096];

                    int readBytes = bis.Read(chunkBytes, 0, 4096);

                    if (readBytes < 4096)
                    {
                        byte[] lastChunk = new byte[readBytes];
                        for (int i = 0; i < readBytes; i++)
                        {
                            lastChunk[i] = chunkBytes[i];
                        }
                        bos.Write(lastChunk, 0, lastChunk.Length);
                    }
                    else
                    {
                        bos.Write(chunkBytes, 0, chunkBytes.Length);
                    }

                    decryptedStreamLength -= readBytes;
                }

            }
            catch (Exception e)
            {
                throw;
            }
            finally
            {
                if (bis != null)
                    bis.Close();
                if (bos != null)
                    bos.Close();
                if (decryptedStream != null)
                    decryptedStream.Close();
            }
        }

        /// <summary>
        /// Opens the file and hands the stream to the Stream overload, which reads it fully and
        /// closes it itself. The returned MemoryStream holds the whole plaintext, so memory use
        /// grows with the file size.
        /// </summary>
        public static Stream decryptFileRandom(String inputFileName, String key)
        {
            FileStream fis = null;
            Stream decryptedStream;

            try
            {
                fis = File.Open(inputFileName, FileMode.Open);
                
                decryptedStream = decryptFileRandom(fis, key);
            }
            catch (Exception e)
            {
                throw;
            }
            finally
            {
                if (fis != null)
                    fis.Close();
            }

            return decryptedStream;
        }

        /// <summary>
        /// Reads records of 4096 + 16 + saltLength = 4128 bytes, the size encrypt produces for a
        /// full 4096-byte chunk, decrypts each with its own leading IV and appends the plaintext. A
        /// final shorter read is treated as the last record. The input must come from
        /// encryptFileRandom and be read from its start, or the record boundaries slip and
        /// decryption usually throws. It closes inputStream in every case, so the caller gives up
        /// ownership, and it returns null for an empty stream.
        /// </summary>
        public static Stream decryptFileRandom(Stream inputStream, String key)
        {
            BufferedStream bis = null;

            try
            {
                long streamLength = inputStream.Length;
                // Sized to the ciphertext length, which always exceeds the plaintext length
                // because each record loses its 16-byte IV and 1 to 16 padding bytes. total tracks
                // how much of the array is filled.
                byte[] result = new byte[streamLength];
                long total = 0;

                if (streamLength > 0)
                {
                    bis = new BufferedStream(inputStream);

                    long encBytes = streamLength;
                    for (; encBytes > 0;)
                    {
                        byte[] chunkBytes = new byte[(4096 + 16 + saltLength)];

                        int readBytes = bis.Read(chunkBytes, 0, (4096 + 16 + saltLength));

                        if (readBytes == 0)
                            break;

                        if (readBytes < (4096 + 16 + saltLength))
                        {
                            byte[] lastChunk = new byte[readBytes];
                            for (int i = 0; i < readBytes; i++)
                            {
                                lastChunk[i] = chunkBytes[i];
                            }

                            byte[] encryptedChunkBytes = decrypt(lastChunk, key);
                            for (int i = 0; i < encryptedChunkBytes.Length; i++)
                            {
                                result[i + total] = encryptedChunkBytes[i];
                            }
                            total += encryptedChunkBytes.Length;
                        }
                        else
                        {
                            byte[] encryptedChunkBytes = decrypt(chunkBytes, key);
                            for (int i = 0; i < encryptedChunkBytes.Length; i++)
                            {
                                result[i + total] = encryptedChunkBytes[i];
                            }
                            total += encryptedChunkBytes.Length;
                        }

                        encBytes -= readBytes;
                    }

                    // Trims the array to its filled part. For example, a 4096-byte file encrypts
                    // to one 4128-byte record, so result gets 4128 slots, decrypt returns 4096
                    // bytes, and finalResult is 4096 bytes.
                    byte[] finalResult = new byte[total];
                    for (int i = 0; i < total; i++)
                    {
                        finalResult[i] = result[i];
                    }
                    return new MemoryStream(finalResult);
                }
                return null;
            }
            catch (Exception e)
            {
                throw;
            }
            finally
            {
                if (bis != null)
                    bis.Close();
                if (inputStream != null)
                    inputStream.Close();
            }
        }

        /// <summary>
        /// Reverses encryptFileNoRandom: it reads 4096 + 16 = 4112-byte pieces, matching one full
        /// encrypted chunk, and decrypts each with the fixed IV. An empty input prints a message
        /// and leaves the output file untouched.
        /// </summary>
        public static void decryptFileNoRandom(String inputFileName, String outputFileName, String key)
        {
            BufferedStream bis = null;
            BufferedStream bos = null;
            FileStream fis = null;

            try
            {
                fis = File.Open(inputFileName, FileMode.Open);
                long inputFileSize = fis.Length;

                if (inputFileSize > 0)
                {
                    bis = new BufferedStream(fis);
                    bos = new BufferedStream(new FileStream(outputFileName, FileMode.Create));

                    long encBytes = inputFileSize;
                    for (; encBytes > 0;)
                    {
                        byte[] chunkBytes = new byte[(4096 + 16)];

                        int readBytes = bis.Read(chunkBytes, 0, (4096 + 16));

                        if (readBytes == 0)
                            break;

                        if (readBytes < (4096 + 16))
                        {
                            byte[] lastChunk = new byte[readBytes];
                            for (int i = 0; i < readBytes; i++)
                            {
                                lastChunk[i] = chunkBytes[i];
                            }
                            byte[] encryptedChunkBytes = decryptNoRandom(lastChunk, key);
                            bos.Write(encryptedChunkBytes, 0, encryptedChunkBytes.Length);
                        }
                        else
                        {
                            byte[] encryptedChunkBytes = decryptNoRandom(chunkBytes, key);
                            bos.Write(encryptedChunkBytes, 0, encryptedChunkBytes.Length);
                        }

                        encBytes -= readBytes;
                    }
                }
                else
                {
                    Console.WriteLine("File size is zero");
                }
            }
            catch (Exception e)
            {
                throw;
            }
            finally
            {
                if (bis != null)
                    bis.Close();
                if (bos != null)
                    bos.Close();
                if (fis != null)
                    fis.Close();
            }
        }

        /// <summary>
        /// Delegates to the string encrypt, returning the same Base64 layout.
        /// </summary>
        private static String encryption(String input, String key)
        {
            return encrypt(input, key);
        }

        /// <summary>
        /// Delegates to the string decrypt and expects input made by encrypt or encryption.
        /// </summary>
        private static String decryption(String input, String key)
        {
            return decrypt(input, key);
        }

        /// <summary>
        /// Hashes the ASCII bytes of the text. Characters outside ASCII encode as '?', so texts
        /// that differ only in such characters hash alike. Each of the 16 hash bytes becomes two
        /// lowercase hex digits (10 gives "0a"), for 32 characters in all.
        /// </summary>
        public static String CalculateMD5Hash(String inputText)
        {
            MD5 md5 = System.Security.Cryptography.MD5.Create();
            byte[] inputBytes = System.Text.Encoding.ASCII.GetBytes(inputText);
            byte[] hash = md5.ComputeHash(inputBytes);

            // convert byte array to hex string
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < hash.Length; i++)
            {
                sb.Append(hash[i].ToString("x2"));
            }
            return sb.ToString();
        }

        /// <summary>
        /// Hashes the stream from its current position to its end and leaves it open at the end, so
        /// the caller must rewind it before reusing the content. The hex output is formatted as in
        /// the string overload.
        /// </summary>
        public static String CalculateMD5Hash(FileStream inputFileStream)
        {
            MD5 md5 = MD5.Create();
            byte[] hash = md5.ComputeHash(inputFileStream);

            // convert byte array to hex string
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < hash.Length; i++)
            {
                sb.Append(hash[i].ToString("x2"));
            }
            return sb.ToString();
        }

    }
}
