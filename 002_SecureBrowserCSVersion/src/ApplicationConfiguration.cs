using EvidenceRepository;
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Net;
using System.Threading;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// The settings the browser runs with: the defaults kept under Global's registry key, and the
    /// event settings the exam server sends.
    /// </summary>
    public class ApplicationConfiguration
    {
        public enum ConfigKey
        {
            RegUI,
            OESURL,
            ERAUrl,
            examClientLocalization,
            closeApplicationPasswordReq,
            guidedAccessReq,
            EventId,
            currentExamClientVersion,
            registrationAuthorizationReq
        }

        private readonly Dictionary<ConfigKey, object> settings = new Dictionary<ConfigKey, object>();

        public static ApplicationConfiguration Instance { get; } = new ApplicationConfiguration();

        /// <summary>
        /// Reads the defaults that Global writes under its registry key.
        /// </summary>
        public void loadDefaultConfig()
        {
            setConfigSetting(ConfigKey.RegUI, clsProperty.getProperty("RegUI"));
            setConfigSetting(ConfigKey.OESURL, clsProperty.getProperty("OESNavigateURL"));
            setConfigSetting(ConfigKey.ERAUrl, clsProperty.getProperty("ERANavigateURL"));
            setConfigSetting(ConfigKey.examClientLocalization, clsProperty.getProperty("localization"));
            setConfigSetting(ConfigKey.guidedAccessReq, clsProperty.getProperty("guidedAccessReq"));
            setConfigSetting(ConfigKey.closeApplicationPasswordReq, clsProperty.getProperty("PasswordOnClose"));
        }

        public T getConfigSetting<T>(ConfigKey key)
        {
            object value;
            lock (settings)
            {
                settings.TryGetValue(key, out value);
            }
            if (value == null || value is DBNull || (value is string text && text.Length == 0))
            {
                return typeof(T) == typeof(string) ? (T)(object)string.Empty : default(T);
            }
            return (T)Convert.ChangeType(value, typeof(T), CultureInfo.InvariantCulture);
        }

        public void setConfigSetting<T>(ConfigKey key, T value)
        {
            lock (settings)
            {
                settings[key] = value;
            }
        }

        /// <summary>
        /// Takes the event settings of a local exam server: each column named as a key.
        /// </summary>
        public void setOfflineApplicationConfig(DataRow row)
        {
            setConfig(row);
        }

        /// <summary>
        /// Takes the settings of an online event: each column named as a key.
        /// </summary>
        public void setOnlineApplicationConfig(DataRow row)
        {
            setConfig(row);
        }

        private void setConfig(DataRow row)
        {
            foreach (DataColumn column in row.Table.Columns)
            {
                if (Enum.TryParse(column.ColumnName, out ConfigKey key))
                {
                    setConfigSetting(key, row[column]);
                }
            }
        }

        /// <summary>
        /// True when this program is at least the version the event requires.
        /// </summary>
        public bool checkAppVersion(string requiredVersion)
        {
            return string.IsNullOrEmpty(requiredVersion) || typeof(ApplicationConfiguration).Assembly.GetName().Version >= new Version(requiredVersion);
        }

        /// <summary>
        /// Guided access blocks the keys that leave the exam (see KeyboardBlocker); otherwise and
        /// on closing they are given back.
        /// </summary>
        public void RestrictedAccess(bool restrict, bool appClosing)
        {
            if (restrict && !appClosing)
            {
                KeyboardBlocker.Block();
            }
            else
            {
                KeyboardBlocker.Dispose();
            }
        }

        /// <summary>
        /// Sends the evidence files to the exam server while the browser runs; each file sent is
        /// removed.
        /// </summary>
        public void startUploadProcess()
        {
            while (!Global.Instance.appCloseFlg)
            {
                try
                {
                    if (Directory.Exists(EvidenceHandler.EvidenceFolder))
                    {
                        foreach (string file in Directory.GetFiles(EvidenceHandler.EvidenceFolder))
                        {
                            using (WebClient client = new WebClient())
                            {
                                client.UploadFile(getConfigSetting<string>(ConfigKey.OESURL) + "examClient/uploadEvidence", file);
                            }
                            File.Delete(file);
                        }
                    }
                }
                catch (Exception ex)
                {
                    ErrorLogging.WriteErrorLog(ex);
                }
                Thread.Sleep(30000);
            }
        }
    }
}
