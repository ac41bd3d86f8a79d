/*
 * Keeps two kinds of settings under the application folder: fiche numbers for each firm and period
 * in a text file, and module options in settings.ini. The fiche file name is rebuilt from
 * Program.FirmContext and Program.PeriodContext on every access, using 0 when a context is null.
 * Read and Write therefore follow whichever firm and period are current. Write emits a [FICHE]
 * header and then one Name=Value line for each public property of FicheNumbers. That is the layout
 * Read expects when it skips the first line and sets each property back by reflection.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Reflection;
using System.ComponentModel.DataAnnotations;

namespace E_DONUSUM.Data
{
    public class SettingsService
    {
        #region Properties
        public bool HasSettings => File.Exists(FICHE_NUMBERS_FILE_PATH);
        /// <summary>
        /// Example: firm 5 and period 2 give fiche_numbers_5_2.txt.
        /// </summary>
        public string FICHE_NUMBERS_FILE_PATH => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, $"fiche_numbers_{(Program.FirmContext?.FirmNumber ?? 0)}_{(Program.PeriodContext?.PeriodNumber ?? 0)}.txt");

        private readonly string _fileNameINI = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "settings.ini");
        #endregion

        #region Fiche Numbers
        public Models.Settings Read()
        {
            var settings = new Models.Settings();
            settings.FicheNumbers = new Models.FicheNumbers();

            // Without a file for the current firm and period, the returned Settings holds a
            // freshly constructed FicheNumbers.
            if (this.HasSettings)
            {
                var lines = File.ReadAllLines(FICHE_NUMBERS_FILE_PATH);
                var values = lines.Skip(1).ToArray(); // ignore [FICHE]
                foreach (var value in values)
                {
                    if (string.IsNullOrWhiteSpace(value))
                        continue;

                    var splitted = value.Split('=');
                    // Each key must name a public property of FicheNumbers and its value must
                    // parse as an int; for example, the line "X=12" sets property X to 12.
                    settings.FicheNumbers.GetType().GetProperty(splitted[0]).SetValue(settings.FicheNumbers, int.Parse(splitted[1]));
                }
            }
            return settings;
        }

        public void Write(Models.Settings settings)
        {
            List<string> lines = new List<string>();
            lines.Add("[FICHE]");

            // Assign Values
            PropertyInfo[] properties = settings.FicheNumbers.GetType().GetProperties();
            foreach (PropertyInfo property in properties)
            {
                lines.Add($"{property.Name}={property.GetValue(settings.FicheNumbers)}");
            }

            File.WriteAllLines(FICHE_NUMBERS_FILE_PATH, lines);
        }
        #endregion

        #region Fatura Kopyalama
        public bool FaturaKopyalamaSadeceHizmetSatirlari
        {
            get => Utils.Ini.Read("Fatura Kopyalama", "Sadece Hizmet Satirlari", "0", _fileNameINI) == "1";
            set => Utils.Ini.Write("Fatura Kopyalama", "Sadece Hizmet Satirlari", (value ? "1" : "0"), _fileNameINI);
        }
        #endregion

        #region SOLRETOR
        public Modul VarsayilanModul
        {
            // The enum is stored as its integer, so the order of the Modul members fixes what
            // saved numbers mean. The default "0" gives Hicbiri.
            get => (Modul)int.Parse(Utils.Ini.Read("SOLRETOR", "VarsayilanModul", "0", _fileNameINI));
            set => Utils.Ini.Write("SOLRETOR", "VarsayilanModul", ((int)value).ToString(), _fileNameINI);
        }
        #endregion
    }

    /// <summary>
    /// Values run from 0 to 5 in declaration order and are saved as numbers by VarsayilanModul.
    /// Each Display name gives the label for its module.
    /// </summary>
    public enum Modul
    {
        [Display(Name = "Hiçbiri")]
        Hicbiri,
        [Display(Name = "E-Dönüşüm")]
        EDonusum,
        [Display(Name = "Fatura Kopyalama")]
        FaturaKopyalama,
        [Display(Name = "Sunset Aktarım")]
        SunsetAktarim,
        [Display(Name = "Belrevel Aktarım")]
        BelrevelAktarim,
        [Display(Name = "Delta Aktarım")]
        DeltaAktarim
    }
}
