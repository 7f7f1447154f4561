// GPCommon: settings read from a key/value settings table, else from the program's configuration.
using System;
using System.Configuration;
using System.Data;

namespace GPCommon
{
    public class MainSettings
    {
        private readonly DataTable settingsTable;
        private readonly string configFile;

        // useTable false leaves the table out; configFile names another program's .config ("" is this program's).
        public MainSettings(DataTable settingsTable, bool useTable, string configFile)
        {
            this.settingsTable = useTable ? settingsTable : null;
            this.configFile = configFile;
        }

        // The key's value from the settings table (columns key and value), else from the appSettings
        // of the configuration, else defaultValue; configFirst asks the configuration first.
        public string GetSettingsFromDbOrConfig(string key, string defaultValue, bool configFirst)
        {
            string fromTable = FromTable(key), fromConfig = FromConfig(key);
            return (configFirst ? fromConfig ?? fromTable : fromTable ?? fromConfig) ?? defaultValue;
        }

        private string FromTable(string key)
        {
            if (settingsTable == null)
                return null;
            foreach (DataRow row in settingsTable.Rows)
                if (row["key"].ToString() == key)
                    return row["value"].ToString().Replace(Environment.NewLine, "").Trim();
            return null;
        }

        private string FromConfig(string key)
        {
            if (string.IsNullOrEmpty(configFile))
                return ConfigurationManager.AppSettings[key];
            var map = new ExeConfigurationFileMap { ExeConfigFilename = configFile };
            var setting = ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None).AppSettings.Settings[key];
            return setting == null ? null : setting.Value;
        }
    }
}
