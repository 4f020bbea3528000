// Stand-in for the MetroFramework UI library, which the package registry does not serve: only the
// members the program's forms use, on the plain Windows Forms controls. Styles are kept, not drawn.
using System.Drawing;
using System.Windows.Forms;

namespace MetroFramework
{
    public enum MetroColorStyle { Blue, Green }
    public enum MetroThemeStyle { Light }
    public enum MetroButtonSize { Medium }
    public enum MetroLabelWeight { Regular }
    public enum MetroTileTextSize { Tall }
    public enum MetroTileTextWeight { Regular }
}

namespace MetroFramework.Forms
{
    public enum MetroFormShadowType { SystemShadow }

    public class MetroForm : Form
    {
        public MetroColorStyle Style { get; set; }
        public MetroFormShadowType ShadowType { get; set; }
    }
}

namespace MetroFramework.Controls
{
    public class MetroButton : Button
    {
        public MetroColorStyle Style { get; set; }
        public MetroThemeStyle Theme { get; set; }
        public bool UseSelectable { get; set; }
        public MetroButtonSize FontSize { get; set; }
    }

    public class MetroTile : MetroButton
    {
        public Control ActiveControl { get; set; }
        public MetroTileTextSize TileTextFontSize { get; set; }
        public MetroTileTextWeight TileTextFontWeight { get; set; }
    }

    public class MetroLabel : Label
    {
        public MetroLabelWeight FontWeight { get; set; }
    }

    public class MetroTextBox : TextBox
    {
        public MetroButton CustomButton { get; } = new MetroButton();
        public bool UseSelectable { get; set; }
        public Color WaterMarkColor { get; set; }
        public Font WaterMarkFont { get; set; }
    }

    /// <summary>Lists its items as a drop-down list, so setting Text selects the matching item.</summary>
    public class MetroComboBox : ComboBox
    {
        public MetroComboBox() { DropDownStyle = ComboBoxStyle.DropDownList; }
        public MetroColorStyle Style { get; set; }
        public bool UseSelectable { get; set; }
    }
}
