// Stand-in for the recognition engine's settings page of the FineReader page recognition profile (Galtarix.PR.FineReader),
// which ctlPageRecogProfile and ctlPageRecogProfile2 load by the names that the profile's GetControlInfo gives: it edits
// the profile's text language, from the zone recognizer's language list, and its fast mode.
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Galtarix.Memphis.Forms;
using Galtarix.Memphis.FR;
using Galtarix.Recognizer;

namespace Galtarix.PR.FineReader
{
    public class ctlPrProfileFR : UserControl, IPageRecogProfileControl
    {
        private readonly ComboBox cmbLanguage = new ComboBox { Name = "cmbLanguage", DropDownStyle = ComboBoxStyle.DropDownList, Location = new Point(110, 8), Width = 200 };
        private readonly CheckBox chkFastMode = new CheckBox { Name = "chkFastMode", Text = "Fast mode", Location = new Point(8, 40), AutoSize = true };
        /// <summary>The internal language names, in the order of the combo's items.</summary>
        private readonly List<string> m_Languages = new List<string>();
        private MpsPageRecogProfileFR m_Profile;
        private bool m_bLoading;

        public event IPageRecogProfileControl.ModifiedEventHandler Modified;

        public ctlPrProfileFR()
        {
            var recognizer = new MpsZoneRecognizerFR();
            for (int i = 0; i < recognizer.GetPredefinedLanguageCount; i++)
            {
                string internalName = "", externalName = "";
                recognizer.GetPredefinedLanguage(i, ref internalName, ref externalName);
                m_Languages.Add(internalName);
                cmbLanguage.Items.Add(externalName);
            }
            Controls.Add(new Label { Text = "Text language", Location = new Point(8, 11), AutoSize = true });
            Controls.Add(cmbLanguage);
            Controls.Add(chkFastMode);
            Size = new Size(320, 70);
            cmbLanguage.SelectedIndexChanged += (s, e) => OnModified();
            chkFastMode.CheckedChanged += (s, e) => OnModified();
        }

        public void Init(ref IMpsPageRecogProfile Profile, MpsRecogProfiles Profiles)
        {
            m_Profile = (MpsPageRecogProfileFR)Profile;
            m_bLoading = true;
            cmbLanguage.SelectedIndex = m_Languages.IndexOf(m_Profile.TextLanguage);
            chkFastMode.Checked = m_Profile.FastMode;
            m_bLoading = false;
        }

        // Holds nothing to release.
        public void Deinit() { }

        public void SaveChanges()
        {
            if (cmbLanguage.SelectedIndex >= 0) m_Profile.TextLanguage = m_Languages[cmbLanguage.SelectedIndex];
            m_Profile.FastMode = chkFastMode.Checked;
        }

        public int GetContextID() => 0;

        private void OnModified()
        {
            if (!m_bLoading) Modified?.Invoke();
        }
    }
}
