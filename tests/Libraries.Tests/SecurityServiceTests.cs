/*
 * Round-trip checks of SecurityService's string and file encryption and of its MD5 digests, each
 * test working in a temporary folder of its own. The file tests encrypt one fixed pseudo-random
 * 10000-byte file in the random and the repeatable form. They check the encrypted size the
 * chunking gives and compare the decrypted bytes, in file and in stream form, with the original.
 */
using System;
using System.IO;
using System.Security.Cryptography;
using SecurityClient;
using Xunit;

namespace Libraries.Tests
{
    public class SecurityServiceTests : IDisposable
    {
        private const string Key = "SALT_PLACEHOLDER";
        /// <summary>
        /// xUnit makes a new instance of the class for each test, so each test gets its own folder
        /// under the temp path, and Dispose deletes it together with every file written there.
        /// </summary>
        private readonly string folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName;

        public void Dispose()
        {
            Directory.Delete(folder, true);
        }

        // 10000 bytes: two full 4096-byte chunks and a last one of 1808 bytes.
        private string PlainFile()
        {
            byte[] bytes = new byte[10000];
            // Seed 1 gives the same bytes in every run, so the expected sizes and contents stay
            // fixed.
            new Random(1).NextBytes(bytes);
            string path = Path.Combine(folder, "plain.bin");
            File.WriteAllBytes(path, bytes);
            return path;
        }

        [Fact]
        public void StringRoundTrip()
        {
            string cipher = SecurityService.encrypt("Practical answer ü", Key);
            // Two encryptions of the same text must differ, and the first must still decrypt to
            // the original, including the non-ASCII letter.
            Assert.NotEqual(cipher, SecurityService.encrypt("Practical answer ü", Key));
            Assert.Equal("Practical answer ü", SecurityService.decrypt(cipher, Key));
        }

        [Fact]
        public void RandomFileRoundTripInFileAndStreamForms()
        {
            string plain = PlainFile(), encrypted = Path.Combine(folder, "enc.bin"), decrypted = Path.Combine(folder, "dec.bin");
            SecurityService.encryptFileRandom(plain, encrypted, Key);
            // Each 4096-byte chunk becomes 16 bytes followed by 4112 bytes, and the 1808-byte tail
            // becomes 16 bytes followed by 1824 bytes: 2 × 4128 + 1840 = 10096 bytes in all.
            Assert.Equal(2 * (16 + 4112) + 16 + 1824, new FileInfo(encrypted).Length);
            SecurityService.decryptFileRandom(encrypted, decrypted, Key);
            Assert.Equal(File.ReadAllBytes(plain), File.ReadAllBytes(decrypted));
            // The stream overloads are expected to return a MemoryStream, or the cast throws. The
            // second check feeds the stream that encryption returns straight into decryption.
            Assert.Equal(File.ReadAllBytes(plain), ((MemoryStream)SecurityService.decryptFileRandom(encrypted, Key)).ToArray());
            Assert.Equal(File.ReadAllBytes(plain), ((MemoryStream)SecurityService.decryptFileRandom(SecurityService.encryptFileRandom(plain, Key), Key)).ToArray());
        }

        [Fact]
        public void NoRandomFileRoundTripIsRepeatable()
        {
            string plain = PlainFile(), first = Path.Combine(folder, "enc1.bin"), second = Path.Combine(folder, "enc2.bin"), decrypted = Path.Combine(folder, "dec.bin");
            SecurityService.encryptFileNoRandom(plain, first, Key);
            SecurityService.encryptFileNoRandom(plain, second, Key);
            // These are the same chunk sizes without the 16-byte lead: 2 × 4112 + 1824 = 10048
            // bytes. Equal input must give byte-for-byte equal output.
            Assert.Equal(2 * 4112 + 1824, new FileInfo(first).Length);
            Assert.Equal(File.ReadAllBytes(first), File.ReadAllBytes(second));
            SecurityService.decryptFileNoRandom(first, decrypted, Key);
            Assert.Equal(File.ReadAllBytes(plain), File.ReadAllBytes(decrypted));
        }

        [Fact]
        public void MD5OfTextAndOfFile()
        {
            string path = Path.Combine(folder, "abc.txt");
            File.WriteAllText(path, "abc");
            // This is the well-known MD5 of "abc" in lowercase hex. The stream overload must give
            // the same text for a file that holds those three bytes.
            Assert.Equal("900150983cd24fb0d6963f7d28e17f72", SecurityService.CalculateMD5Hash("abc"));
            using (FileStream stream = File.OpenRead(path))
            {
                Assert.Equal("900150983cd24fb0d6963f7d28e17f72", SecurityService.CalculateMD5Hash(stream));
            }
        }

        [Fact]
        public void WrongKeyDoesNotDecrypt()
        {
            string cipher = SecurityService.encrypt("Practical answer", Key), result;
            // Either outcome of a wrong key passes: decryption throws CryptographicException, or
            // it returns some other text.
            try { result = SecurityService.decrypt(cipher, "OTHER_KEY_123456"); }
            catch (CryptographicException) { result = null; }
            Assert.NotEqual("Practical answer", result);
        }
    }
}
