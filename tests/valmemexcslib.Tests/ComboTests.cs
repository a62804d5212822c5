using System.Windows.Forms;
using Xunit;

// WinForms starts up once per process; tests that build controls on two threads at once can race it.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace valmemex.cslib.Tests
{
    public class ComboTests
    {
        [Fact]
        public void YearAgeCbo_FillYearAgeAndForever()
        {
            var cbo = new YearAgeCbo { DropDownStyle = ComboBoxStyle.DropDownList };
            cbo.Year = 9999;                       // as the designers do, on an empty list
            Assert.Equal(9999, cbo.Year);

            cbo.fill(2030, 60, 10, true);
            Assert.Equal(11, cbo.Items.Count);
            Assert.Equal(2030, cbo.Year);
            Assert.Equal(60, cbo.Age);

            cbo.Year = 2035;
            Assert.Equal(65, cbo.Age);
            Assert.Equal(65, ((dynamic)cbo.Items[cbo.SelectedIndex]).Age);

            cbo.Year = 9999;                       // "no end" on an end list
            Assert.Equal(9999, cbo.Year);

            cbo.selectAge(62);
            Assert.Equal(2032, cbo.Year);

            cbo.Year = 1990;                       // not in the list: kept, selection cleared
            Assert.Equal(1990, cbo.Year);
            Assert.Equal(-1, cbo.SelectedIndex);
        }

        [Fact]
        public void YearsDeferredCbo_YearAndInvalidEntry()
        {
            using (var errors = new ErrorProvider())
            {
                var cbo = new YearsDeferredCbo { Text = "0 (2015)", ErrorProvider = errors, ErrorColor = System.Drawing.Color.LightPink };
                cbo.fill(2020, 30);
                cbo.Text = "5";
                Assert.True(cbo.isValid);
                Assert.Equal(5, cbo.NumYearsDeferred);
                Assert.Equal(2025, cbo.Year);

                cbo.Text = "7 (2027)";
                Assert.Equal(2027, cbo.Year);

                cbo.Text = "abc";
                Assert.False(cbo.isValid);
                Assert.NotEqual("", errors.GetError(cbo));
                Assert.Equal(System.Drawing.Color.LightPink, cbo.BackColor);

                cbo.Text = "30";                   // one past the last item
                Assert.False(cbo.isValid);

                cbo.Text = "2";
                Assert.True(cbo.isValid);
                Assert.Equal("", errors.GetError(cbo));
            }
        }
    }
}
