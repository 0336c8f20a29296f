/*
 * Carry the column numbers for the events before and after a column sort; the before form also
 * carries AllowSort, which starts as true.
 */
namespace Zalvevik.WinControl
{
    public class BeforeColumnSortEventArgs
    {

        private int[] columns;
        private bool allowSort;

        public BeforeColumnSortEventArgs()
        {
            // Columns starts as null in both forms, so handlers must allow for there being no
            // column list.
            this.columns = null;
            this.allowSort = true;
        }

        public bool AllowSort
        {
            get
            {
                return allowSort;
            }
            set
            {
                allowSort = value;
            }
        }
        public int[] Columns
        {
            get
            {
                return columns;
            }
            set
            {
                columns = value;
            }
        }
    }

    public class AfterColumnSortEventArgs
    {

        private int[] columns;

        public AfterColumnSortEventArgs()
        {
            this.columns = null;
        }

        public int[] Columns
        {
            get
            {
                return columns;
            }
            set
            {
                columns = value;
            }
        }
    }
}
