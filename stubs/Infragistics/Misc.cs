// Stand-in for the Infragistics controls: buttons, labels and group boxes (Infragistics.Win.Misc) on their WinForms twins.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public enum GroupBoxViewStyle { Default, XP, Office2003 }

    public class UltraButton : Button
    {
        Appearance appearance;
        public Appearance Appearance { get { return appearance; } set { appearance = value; if (value != null) value.ApplyTo(this); } }
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
    }

    public class UltraLabel : Label
    {
        Appearance appearance;
        UIElementBorderStyle borderStyleOuter;
        public Appearance Appearance { get { return appearance; } set { appearance = value; if (value != null) value.ApplyTo(this); } }
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
        public UIElementBorderStyle BorderStyleOuter
        {
            get { return borderStyleOuter; }
            // Solid and Dotted both draw a single line, Etched a 3D edge and any other style no
            // border, unlike Infragistics, which draws each style as named.
            set { borderStyleOuter = value; BorderStyle = value == UIElementBorderStyle.Solid || value == UIElementBorderStyle.Dotted ? BorderStyle.FixedSingle : value == UIElementBorderStyle.Etched ? BorderStyle.Fixed3D : BorderStyle.None; }
        }
    }

    public class UltraGroupBox : GroupBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        Appearance appearance;
        public Appearance Appearance { get { return appearance; } set { appearance = value; if (value != null) value.ApplyTo(this); } }
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
        public bool SupportThemes { get; set; }
        public GroupBoxViewStyle ViewStyle { get; set; }
    }
}
