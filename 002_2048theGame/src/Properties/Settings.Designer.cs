namespace _2048__the_Game.Properties
{
    /// <summary>
    /// The saved record (score, moves, holder's name, highest tile), kept per user, and the two
    /// values that Form2 hands back to Form1: Giocatore, the typed name ("Giocatore" when there
    /// is none), and Visibile, set when Form1 is to be shown again.
    /// </summary>
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        private static Settings defaultInstance = ((Settings)(Synchronized(new Settings())));

        public static Settings Default
        {
            get { return defaultInstance; }
        }

        [global::System.Configuration.UserScopedSetting()]
        [global::System.Configuration.DefaultSettingValue("0")]
        public int Record
        {
            get { return ((int)(this["Record"])); }
            set { this["Record"] = value; }
        }

        [global::System.Configuration.UserScopedSetting()]
        [global::System.Configuration.DefaultSettingValue("0")]
        public int Mosse_Rec
        {
            get { return ((int)(this["Mosse_Rec"])); }
            set { this["Mosse_Rec"] = value; }
        }

        [global::System.Configuration.UserScopedSetting()]
        [global::System.Configuration.DefaultSettingValue("")]
        public string Nome
        {
            get { return ((string)(this["Nome"])); }
            set { this["Nome"] = value; }
        }

        [global::System.Configuration.UserScopedSetting()]
        [global::System.Configuration.DefaultSettingValue("0")]
        public int Max_Valore
        {
            get { return ((int)(this["Max_Valore"])); }
            set { this["Max_Valore"] = value; }
        }

        [global::System.Configuration.UserScopedSetting()]
        [global::System.Configuration.DefaultSettingValue("Giocatore")]
        public string Giocatore
        {
            get { return ((string)(this["Giocatore"])); }
            set { this["Giocatore"] = value; }
        }

        [global::System.Configuration.UserScopedSetting()]
        [global::System.Configuration.DefaultSettingValue("False")]
        public bool Visibile
        {
            get { return ((bool)(this["Visibile"])); }
            set { this["Visibile"] = value; }
        }
    }
}
