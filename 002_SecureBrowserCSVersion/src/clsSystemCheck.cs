/*
 * Static helpers that gather machine facts for a system check and for a device approval call. The
 * check methods read the .NET registry release value, the Windows version, free RAM, NTP or API
 * time, and a timed download, and compare each against thresholds from clsGetSettings. Most
 * methods catch their own exceptions, log them, and return false, an empty string or a default
 * DateTime. The WMI getters each read one hardware identifier, and getWormApprovalResult combines
 * four of them with a doubly hashed key into a JSON POST whose reply decides approval. No state is
 * kept between calls.
 */
using EvidenceRepository;
using Microsoft.VisualBasic.Devices;
using Newtonsoft.Json.Linq;
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Management;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;
namespace Secure_Browser_CS_Version
{
    public static class clsSystemCheck
    {
        /// <summary>
        /// For Checking the .Net Available or not 
        /// </summary>
        /// <returns></returns>
        public static string checkDOTNetAvailability()
        {
            try
            {

                // This subkey is fixed and read through the 32-bit registry view; unlike
                // checkingDotnetVersion, the method returns descriptive text rather than pass or
                // fail.
                const string subkey = @"SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full\";

                using (var ndpKey = Microsoft.Win32.RegistryKey.OpenBaseKey(
                    Microsoft.Win32.RegistryHive.LocalMachine,
                    Microsoft.Win32.RegistryView.Registry32).OpenSubKey(subkey))
                {
                    if (ndpKey != null && ndpKey.GetValue("Release") != null)
                    {
                        // Example: a Release of 461814 maps to "4.7.2", giving ".NET Framework
                        // Version: 4.7.2".
                        return (".NET Framework Version: " + CheckFor45PlusVersion((int)ndpKey.GetValue("Release")));
                    }
                    else
                    {
                        return ".NET Framework Version 4.5 or later is not detected.";
                    }
                }
            }
            catch(Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
            // Reached only after an exception, which has been logged.
            return string.Empty;
        }

        // Checking the version using >= will enable forward compatibility.
        private static string CheckFor45PlusVersion(int releaseKey)
        {
            // Thresholds are tested from the highest down, so the first match is the highest
            // version whose minimum is met; for example, 394806 fails the 460798 test and passes
            // 394802, giving "4.6.2".
            if (releaseKey >= 528040)
                return "4.8 or later";
            if (releaseKey >= 461808)
                return "4.7.2";
            if (releaseKey >= 461308)
                return "4.7.1";
            if (releaseKey >= 460798)
                return "4.7";
            if (releaseKey >= 394802)
                return "4.6.2";
            if (releaseKey >= 394254)
                return "4.6.1";
            if (releaseKey >= 393295)
                return "4.6";
            if (releaseKey >= 379893)
                return "4.5.2";
            if (releaseKey >= 378675)
                return "4.5.1";
            if (releaseKey >= 378389)
                return "4.5";
            // This code should never execute. A non-null release key should mean
            // that 4.5 or later is installed.

            return "No 4.5 or later version detected";
        }


        public static DateTime getInternetUTCDatetime()
        {
            // Stays the default DateTime (midnight of year 1, unspecified kind) when any step
            // fails; that value is what the caller receives on failure.
            DateTime dateTime = new DateTime();
            try
            {
                // The setting is used as a host name for an NTP query on UDP port 123; a blank
                // value throws, and the catch below logs it.
                string ntpServer = clsGetSettings.utcInternetWebsite;
                if (string.IsNullOrWhiteSpace(ntpServer))
                    throw new ArgumentException("NTP server setting is empty or null.");

                var ntpData = new byte[48];
                ntpData[0] = 0x1B; // LI = 0 (no warning), VN = 3 (IPv4 only), Mode = 3 (Client Mode)

                var addresses = Dns.GetHostEntry(ntpServer).AddressList;
                if (addresses == null || addresses.Length == 0)
                    throw new Exception("Unable to resolve NTP server IP.");

                // Only the first resolved address is tried.
                var ipEndPoint = new IPEndPoint(addresses[0], 123);

                using (var udpClient = new UdpClient())
                {
                    // A server that does not answer within 3 s makes Receive throw a
                    // SocketException, which is logged below.
                    udpClient.Client.ReceiveTimeout = 3000;  // 3 seconds timeout
                    udpClient.Send(ntpData, ntpData.Length, ipEndPoint);

                    var remoteEP = new IPEndPoint(IPAddress.Any, 0);
                    var response = udpClient.Receive(ref remoteEP);

                    if (response == null || response.Length < 48)
                        throw new Exception("Invalid or incomplete NTP response received.");

                    // Bytes 40 to 47 hold the NTP transmit timestamp as big-endian seconds plus a
                    // 32-bit fraction since the NTP epoch used below; reversing each 4-byte slice
                    // suits BitConverter on a little-endian machine.
                    ulong intPart = BitConverter.ToUInt32(response.Skip(40).Take(4).Reverse().ToArray(), 0);
                    ulong fractPart = BitConverter.ToUInt32(response.Skip(44).Take(4).Reverse().ToArray(), 0);

                    // The fraction is scaled by 1000/2^32 into milliseconds; for example, intPart
                    // 3,900,000,000 with fractPart 0x80000000 gives 3,900,000,000,000 + 500 ms.
                    ulong milliseconds = (intPart * 1000) + ((fractPart * 1000) / 0x100000000L);

                    // SpecifyKind marks the NTP epoch as UTC, so the result is a UTC time.
                    dateTime = DateTime.SpecifyKind(new DateTime(1900, 1, 1), DateTimeKind.Utc)
                                        .AddMilliseconds((long)milliseconds);
                }
            }
            catch (SocketException socketEx)
            {
                ErrorLogging.WriteErrorLog(socketEx);
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
            return dateTime;
        }



        public static string getAPIUTCDatetime()
        {
            // Returns the raw response body without parsing it, or an empty string on any failure.
            string dateTime = string.Empty;
            try
            {
                // This sets the protocol for the whole process, not only for this request.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

                // Basic authentication sends these UTF-8 bytes base64-encoded, so the setting has
                // to hold the user:password pair in that form.
                var userPassword = Convert.ToBase64String(Encoding.UTF8.GetBytes(clsGetSettings.utcDateTimeAPIUserPwd));
                var request = (HttpWebRequest)WebRequest.Create(clsGetSettings.utcDateTimeAPIUrl);

                request.Method = "GET";
                request.Headers.Add("Authorization", "Basic " + userPassword);


                // A non-success HTTP status throws a WebException here, which is logged and yields
                // the empty string.
                var response = (HttpWebResponse)request.GetResponse();

                using (var sr = new StreamReader(response.GetResponseStream()))
                {
                    dateTime = sr.ReadToEnd();
                }
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
            return dateTime;
        }

        /// <summary>
        /// For Checking the Operating System
        /// </summary>
        /// <param name="osName">OS</param>
        /// <returns>Result</returns>
        public static bool checkingOS(out string osName)
        {
            bool result = false;
            osName = string.Empty;
            try
            {
                // On any non-Windows platform the method returns false with an empty osName.
                if (RuntimeInformation.IsOSPlatform(OSPlatform.Windows))
                {
                    ComputerInfo info = new ComputerInfo();
                    osName = info.OSFullName;
                    string osVersion = info.OSVersion;
                    // Only the major version is compared: for example, "10.0.19045" becomes "10"
                    // and passes when the requiredOSVersion setting is 10 or less.
                    if (osVersion.Contains("."))
                        osVersion = osVersion.Split('.')[0];

                    // A non-numeric value on either side throws here; osName keeps what it was
                    // given, but the check returns false.
                    if (Convert.ToDecimal(osVersion) >= Convert.ToDecimal(clsGetSettings.requiredOSVersion))
                    {
                        result = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }

            return result;
        }


        /// <summary>
        /// For Checking The RAM Availability
        /// </summary>
        /// <param name="availRAM">Available RAM</param>
        /// <returns> Result</returns>
        public static bool checkingRAMAvailability(out decimal availRAM)
        {
            bool result = false;
            availRAM = new decimal();
            try
            {
                ComputerInfo info = new ComputerInfo();
                // The byte count is parsed into decimal and divided by 2^30 to get GiB; for
                // example, 3,221,225,472 bytes gives 3.0.
                decimal availPhyMem = decimal.Parse(info.AvailablePhysicalMemory.ToString());
                availRAM = availPhyMem / 1073741824;
                // Rounding happens before the comparison, so 2.2 is the lowest value that passes;
                // for example, 2.14 rounds to 2.1 and fails.
                availRAM = Math.Round(availRAM, 1);
                // Availblae RAM greateer than 2.15 is suitable on business logic.
                if (availRAM >= Convert.ToDecimal(2.15))
                {
                    result = true;
                }
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }

            return result;
        }


        /// <summary>
        /// For checking Dot Net version
        /// </summary>
        /// <returns>Result</returns>
        public static bool checkingDotnetVersion()
        {
            bool result = false;
            try
            {
                #region Checking DOT NET Version
                // Both the subkey and the minimum release come from settings, and the comparison
                // is between integers.
                string subkey = clsGetSettings.dotnetVersionSubkey;
                //Opening the 32 bit registry keys
                using (var ndpKey = Microsoft.Win32.RegistryKey.OpenBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, Microsoft.Win32.RegistryView.Registry32).OpenSubKey(subkey))
                {
                    // A missing subkey leaves ndpKey null, and a missing or non-integer Release
                    // value also throws; each case lands in the catch, and the check returns
                    // false.
                    if ((int)(ndpKey.GetValue("Release")) >= Convert.ToInt32(clsGetSettings.dotnetVersionReleasekey))
                    {
                        result = true;
                    }


                }
                #endregion
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
            return result;

        }


        /// <summary>
        /// For checking Internet Speed
        /// </summary>
        /// <param name="speedMbps">Internet Speed</param>
        /// <returns>Result</returns>
        public static bool checkingInternetSpeed(out decimal speedMbps)
        {
            bool results = false;
            speedMbps = new decimal();
            try
            {
                // The timed span also covers creating the client and the request round trip, not
                // only the transfer itself.
                Stopwatch stopwatch = new Stopwatch();
                stopwatch.Start();

                WebClient speedTest = new WebClient();
                Random random = new Random();
                speedTest.CachePolicy = new System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.NoCacheNoStore);
                speedTest.Headers.Add("Cache-Control", "no-cache");
                // The random query value and the no-cache settings keep any cache from serving the
                // file, so the bytes really cross the network.
                string url = clsGetSettings.internetspeedTestFile + "?_random=" + random.Next().ToString();
                byte[] cacheBytes = speedTest.DownloadData(url);
                stopwatch.Stop();

                double getTimeInSeconds = stopwatch.Elapsed.TotalSeconds;
                // Bits per second over the whole elapsed time, then divided by 1024 twice; for
                // example, 2,621,440 bytes in 4 s gives 5,242,880 bps, which is 5.00.
                decimal speedBps = Convert.ToDecimal(cacheBytes.Count() * 8 / getTimeInSeconds);
                speedMbps = Math.Round(speedBps / 1024 / 1024, 2);
                //Suitable internet speed on businesslogic
                if (speedMbps >= Convert.ToDecimal(clsGetSettings.requiredInternetSpeed))
                {
                    results = true;
                }
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
            return results;
        }

        /// <summary>
        /// For computer security verifications
        /// </summary>
        /// <param name="scope"></param>
        /// <returns></returns>
        public static string getPhysicalMediaSerialNo(ManagementScope scope)
        {
            string serialNo = string.Empty;
            // Only the first drive returned is read; a null serial becomes an empty string, and
            // the result is trimmed.
            ObjectQuery query = new ObjectQuery("Select * from Win32_PhysicalMedia where Tag like '%PHYSICALDRIVE%'");
            ManagementObjectSearcher search = new ManagementObjectSearcher(scope, query);
            ManagementObjectCollection col = search.Get();
            try
            {
                foreach (ManagementObject getMac in col)
                {
                    if (getMac["SerialNumber"] == null)
                    {
                        serialNo = "";
                        break;
                    }
                    else
                    {
                        serialNo = getMac["SerialNumber"].ToString();
                        break;
                    }
                }
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
            return serialNo.Trim();
        }

        public static string getPhysicalDrives(ManagementScope scope)
        {
            string wmiResult = string.Empty;
            try
            {
                // Each matching fixed disk overwrites the result, so the model of the last one
                // enumerated is returned.
                ObjectQuery query = new ObjectQuery("Select Model from Win32_DiskDrive where MediaType like '%fixed%'");
                var search = new ManagementObjectSearcher(scope, query);
                var searchResults = search.Get();
                foreach (var searchResult in searchResults)
                {
                    wmiResult = ((ManagementObject)searchResult)["Model"].ToString();
                }
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
            return wmiResult.Trim();
        }

        /// <summary>
        /// For computer security verifications
        /// </summary>
        /// <param name="scope"></param>
        /// <returns></returns>
        public static string getMACAddress(ManagementScope scope)
        {
            string macAddress = string.Empty;
            try
            {
                // Adapters must be PCI or match one of the listed names, have a MAC address, and
                // not be named wireless; as with the drive query, the last match wins, and no
                // trimming is done.
                ObjectQuery query = new ObjectQuery("Select * from win32_NetworkAdapter where (PNPDeviceID like 'pci%' or name like '%Ethernet%' or name like '%NVIDIA nForce Networking Controller%' or name like '%Broadcom BCM5709C NetXtreme%') and  MACAddress  is not null and not name  like '%wireless%' ");
                var search = new ManagementObjectSearcher(scope, query);
                var searchResults = search.Get();
                foreach (var searchResult in searchResults)
                {
                    macAddress = ((ManagementObject)searchResult)["MACAddress"].ToString();
                }

            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
            return macAddress;
        }



        /// <summary>
        /// For getting the systme informations.
        /// </summary>
        /// <param name="scope"></param>
        /// <param name="ProcessorID"></param>
        /// <param name="ProcessorName"></param>
        public static void getSystemInformation(ManagementScope scope, out string ProcessorID, out string ProcessorName)
        {
            ProcessorID = ""; ProcessorName = "";
            try
            {
                // Only the processor with DeviceID CPU0 is read; if the query finds none, both
                // outputs stay empty.
                ObjectQuery query = new ObjectQuery("Select Name,ProcessorId from Win32_Processor where DeviceID = 'CPU0'");
                var search = new ManagementObjectSearcher(scope, query);
                var searchResults = search.Get();
                foreach (ManagementObject searchResult in searchResults)
                {
                    ProcessorName = searchResult["Name"].ToString().Trim();
                    ProcessorID = searchResult["ProcessorID"].ToString();
                }
            }

            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
        }


        /// <summary>
        /// For getting the worm aproval result.
        /// </summary>
        /// <param name="scope"></param>
        /// <param name="macAddress"></param>
        /// <returns></returns>
        public static bool getWormApprovalResult(ManagementScope scope, out string macAddress)
        {
            bool result = false;
            // macAddress is filled in before the request is sent, so the caller receives it even
            // when approval fails.
            macAddress = string.Empty;
            string processorID = string.Empty, processorName = string.Empty;
            try
            {
                // Each getter handles its own errors and may return empty strings, which are still
                // sent as they are.
                string serialNo = getPhysicalMediaSerialNo(scope);
                string mdlNo = getPhysicalDrives(scope);
                macAddress = getMACAddress(scope);
                getSystemInformation(scope, out processorID, out processorName);

                string secretKey = generateWormApprovalSecretKey();

                var request = (HttpWebRequest)WebRequest.Create(clsGetSettings.wormApprovalAPIUrl);
                request.ContentType = "application/json";
                request.Method = "POST";
                request.Headers.Add("Service-Header", "worm-verification");

                using (var streamWriter = new StreamWriter(request.GetRequestStream()))
                {

                    // A single "worm-verification" object carrying the drive serial and model, the
                    // MAC, the processor name and id, and the secret key, built by string
                    // concatenation.
                    string json = @"{ 
""worm-verification"": { 
""hddSerialNo"": """ + serialNo + @""",
""hddModel"": """ + mdlNo + @""",
""macAddress"": """ + macAddress + @""",
""processorName"": """ + processorName + @""",
""processorId"": """ + processorID + @""",
""secret-key"": """ + secretKey + @"""
}
}";
                    streamWriter.Write(json);
                }


                // A non-success status throws a WebException, which ends in the catch and returns
                // false.
                var httpResponse = (HttpWebResponse)request.GetResponse();
                bool apiResult = false;
                string centerID = string.Empty;
                using (var streamReader = new StreamReader(httpResponse.GetResponseStream()))
                {
                    var result_test = JObject.Parse(streamReader.ReadToEnd());
                    // An empty "result" returns false at once; a missing property leads to an
                    // exception that also yields false.
                    if (!result_test["worm-verification"]["result"].HasValues)
                        return false;
                    bool.TryParse(result_test["worm-verification"]["result"]["available"].ToString(), out apiResult);
                    centerID = result_test["worm-verification"]["result"]["centerId"].ToString();

                    // Approval needs both "available" parsing as true and a non-empty centerId;
                    // for example, available "True" with an empty centerId gives false.
                    if (apiResult && !string.IsNullOrEmpty(centerID))
                    {
                        result = true;
                    }
                }

            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
            return result;
        }

        private static string generateWormApprovalSecretKey()
        {
            string secretKeyResult = string.Empty;
            try
            {

                // The key is hashed, the salt is appended to that hex text, and the whole is
                // hashed again: hex(MD5(hex(MD5(key)) + salt)).
                secretKeyResult = generateHashValue(generateHashValue(clsGetSettings.wormApprovalAPIKey) + clsGetSettings.wormApprovalAPISalt);

            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
            return secretKeyResult;
        }

        private static string generateHashValue(string keyValue)
        {
            string result = string.Empty;
            try
            {
                byte[] encoded = new UTF8Encoding().GetBytes(keyValue);
                // Produces 32 lowercase hex characters without dashes; on failure it returns an
                // empty string, which the caller would then hash again with the salt.
                result = BitConverter.ToString(((HashAlgorithm)CryptoConfig.CreateFromName("MD5")).ComputeHash(encoded)).Replace("-", string.Empty).ToLower();
            }
            catch (Exception ex)
            {
                ErrorLogging.WriteErrorLog(ex);
            }
            return result;
        }
    }
}
