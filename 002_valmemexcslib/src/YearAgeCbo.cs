using System;
using System.Windows.Forms;

namespace valmemex.cslib
{
    //====================================================
    // CLASS: ComboBox of (year, age) items
    //====================================================
    public class YearAgeCbo : ComboBox
    {
        public const int NO_END_YEAR = 9999;

        /// <summary>
        /// One entry; Age is read late-bound by the VB callers.
        /// </summary>
        public class YearAgeItem
        {
            public int Year { get; set; }
            public int Age { get; set; }

            public override string ToString()
            {
                return Year == NO_END_YEAR ? "Forever" : Year + " (" + Age + ")";
            }
        }

        private int _year = NO_END_YEAR;

        /// <summary>
        /// numYears items from startYear/startAge; an end list (isEndList) also gets a "Forever"
        /// item with Year 9999. The first item is selected.
        /// </summary>
        public void fill(int startYear, int startAge, int numYears, bool isEndList)
        {
            Items.Clear();
            for (int i = 0; i < numYears; i++)
                Items.Add(new YearAgeItem { Year = startYear + i, Age = startAge + i });
            if (isEndList)
                Items.Add(new YearAgeItem { Year = NO_END_YEAR });
            SelectedIndex = Items.Count > 0 ? 0 : -1;
        }

        /// <summary>
        /// Setting selects the matching item; a year not in the list clears the selection and is
        /// kept, so reading it back gives the same year. Never throws.
        /// </summary>
        public int Year
        {
            get
            {
                var item = SelectedItem as YearAgeItem;
                return item != null ? item.Year : _year;
            }
            set
            {
                _year = value;
                int found = -1;
                for (int i = 0; i < Items.Count && found < 0; i++)
                    if (((YearAgeItem)Items[i]).Year == value)
                        found = i;
                SelectedIndex = found;
            }
        }

        /// <summary>
        /// The selected item's age, 0 when nothing is selected.
        /// </summary>
        public int Age
        {
            get
            {
                var item = SelectedItem as YearAgeItem;
                return item != null ? item.Age : 0;
            }
        }

        /// <summary>
        /// Selects the item with this age; when none has it the selection stays.
        /// </summary>
        public void selectAge(int age)
        {
            for (int i = 0; i < Items.Count; i++)
            {
                var item = (YearAgeItem)Items[i];
                if (item.Year != NO_END_YEAR && item.Age == age)
                {
                    SelectedIndex = i;
                    return;
                }
            }
        }
    }
    //====================================================
}
