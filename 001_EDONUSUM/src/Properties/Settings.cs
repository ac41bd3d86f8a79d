/*
 * Holds six per-user application settings, three for e-invoice (EFatura) and three for e-archive
 * (EArsiv). Each property reads and writes the base class's indexer under its own name.
 */
namespace E_DONUSUM.Properties
{
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        /// <summary>
        /// One shared instance wrapped by ApplicationSettingsBase.Synchronized, and Default returns
        /// that wrapper.
        /// </summary>
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        /// <summary>
        /// User-scoped, so the settings provider keeps a separate value per user. The "0" default
        /// is parsed to the int 0 until a value is saved.
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("0")]
        public int EFaturaTur
        {
            // Unboxing cast. It throws if the stored value is not an int.
            get { return ((int)(this["EFaturaTur"])); }
            set { this["EFaturaTur"] = value; }
        }

        /// <summary>
        /// The "False" default string is parsed to the bool false on first read.
        /// </summary>
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("False")]
        public bool EFaturaFisNoAta
        {
            get { return ((bool)(this["EFaturaFisNoAta"])); }
            set { this["EFaturaFisNoAta"] = value; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("False")]
        public bool EFaturaIrsaliyeYerineGecer
        {
            get { return ((bool)(this["EFaturaIrsaliyeYerineGecer"])); }
            set { this["EFaturaIrsaliyeYerineGecer"] = value; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("0")]
        public int EArsivTur
        {
            get { return ((int)(this["EArsivTur"])); }
            set { this["EArsivTur"] = value; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("False")]
        public bool EArsivFisNoAta
        {
            get { return ((bool)(this["EArsivFisNoAta"])); }
            set { this["EArsivFisNoAta"] = value; }
        }

        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("False")]
        public bool EArsivIrsaliyeYerineGecer
        {
            get { return ((bool)(this["EArsivIrsaliyeYerineGecer"])); }
            set { this["EArsivIrsaliyeYerineGecer"] = value; }
        }
    }
}
