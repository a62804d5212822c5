/*
 * Checks ColorManagerUC: it gives a background colour before any file is loaded, reads the shipped
 * colours file from the Resources folder beside the test binaries, falls back to
 * SystemColors.Window for an unknown key, and ApplyStyles colours a button by its Tag and resets a
 * combo left in the error colour.
 */
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace valmemex.cslib.Tests
{
    public class ColorManagerTests
    {
        [Fact]
        public void ShippedColours_AreReadAndApplied()
        {
            var cm = new ColorManagerUC();
            Assert.NotEqual(Color.Empty, cm.GetBgColor("ErrorBackground"));   // before any file

            cm.LoadStyleFromFile(Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "Resources", "Default-AppColors.xml"));
            Assert.Equal(Color.LightPink, cm.GetBgColor("ErrorBackground"));
            Assert.Equal(Color.White, cm.GetBgColor("ComboBox"));
            Assert.Equal(SystemColors.Window, cm.GetBgColor("NoSuchKey"));

            var form = new Form();
            // The Tag, not the control type, picks the colour this button must get.
            var big = new Button { Tag = "MainFormBigButton" };
            var combo = new YearAgeCbo { BackColor = Color.LightPink };
            form.Controls.Add(big);
            form.Controls.Add(combo);
            cm.ApplyStyles(form);
            Assert.Equal(ColorTranslator.FromHtml("#244061"), big.BackColor);
            Assert.Equal(Color.White, combo.BackColor);        // restored from the error colour
            form.Dispose();
        }
    }
}
