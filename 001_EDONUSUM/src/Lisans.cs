namespace E_DONUSUM
{
    /// <summary>
    /// Reads the licensed modules that LisansServisi filled in: one character a module, '1' when licensed.
    /// </summary>
    public static class Lisans
    {
        public enum Modul
        {
            AnaPaket,
            FaturaKopyalama,
            SunsetIrsaliyeAktarim,
            BelrevelIrsaliyeAktarim,
            DeltaIrsaliyeAktarim
        }

        public static bool LisansVarMi(Modul modul)
        {
            string moduller = Program.LisansServisi?.SolretorProgramLisans.LisansModulleri ?? string.Empty;
            int index = (int)modul;
            return index < moduller.Length && moduller[index] == '1';
        }
    }
}
