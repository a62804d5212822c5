/*
 * An editable combo box whose text must begin with a number of deferred years. Each text change
 * re-parses the text, records the number and flags a bad entry through an optional ErrorProvider
 * and ErrorColor. Year adds that number to the base year given to fill; before fill, any
 * non-negative whole number passes.
 */
using System;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace valmemex.cslib
{
    //====================================================
    // CLASS: editable ComboBox "N (YYYY)" for years of deferral
    //====================================================
    public class YearsDeferredCbo : ComboBox
    {
        private int _baseYear;
        private int _numYears;
        private int _numYearsDeferred;
        /// <summary>
        /// It starts true, so the first failure saves the current BackColor before painting
        /// ErrorColor.
        /// </summary>
        private bool _isValid = true;
        private Color _normalBackColor;

        public ErrorProvider ErrorProvider { get; set; }
        public Color ErrorColor { get; set; }

        public bool isValid
        {
            get { return _isValid; }
        }

        public int NumYearsDeferred
        {
            get { return _numYearsDeferred; }
        }

        public int Year
        {
            get { return _baseYear + _numYearsDeferred; }
        }

        /// <summary>
        /// Items "N (baseYear + N)" for N = 0 .. numYears-1.
        /// </summary>
        public void fill(int baseYear, int numYears)
        {
            _baseYear = baseYear;
            _numYears = numYears;
            Items.Clear();
            for (int n = 0; n < numYears; n++)
                Items.Add(n + " (" + (baseYear + n) + ")");
            // The current text is checked against the new range, which may make it valid or
            // invalid.
            CheckText();
        }

        protected override void OnTextChanged(EventArgs e)
        {
            CheckText();
            base.OnTextChanged(e);
        }

        /// <summary>
        /// The text must start with a whole number of years, within the filled range once filled.
        /// </summary>
        private void CheckText()
        {
            Match m = Regex.Match(Text ?? "", @"^\s*(\d+)");
            int n;
            // The text must start with digits after optional spaces. int.TryParse rejects a digit
            // run too long for an int, so it fails rather than overflowing. After fill with 5
            // years, "4 (...)" passes and "5" fails.
            bool ok = m.Success && int.TryParse(m.Groups[1].Value, out n) && (_numYears == 0 || n < _numYears);
            if (ok)
            {
                _numYearsDeferred = int.Parse(m.Groups[1].Value);
                ErrorProvider?.SetError(this, null);
                // The colour is saved only on a valid-to-invalid change and restored only on the
                // reverse, so repeated errors keep the original colour.
                if (!_isValid && !ErrorColor.IsEmpty)
                    BackColor = _normalBackColor;
            }
            else
            {
                ErrorProvider?.SetError(this, "Enter a number of years from 0 to " + Math.Max(_numYears - 1, 0));
                if (_isValid && !ErrorColor.IsEmpty)
                {
                    _normalBackColor = BackColor;
                    BackColor = ErrorColor;
                }
            }
            // On failure _numYearsDeferred keeps its last good number, which Year and
            // NumYearsDeferred go on reporting.
            _isValid = ok;
        }
    }
    //====================================================
}
