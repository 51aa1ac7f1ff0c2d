using System.Windows.Forms;

namespace BRATEZA.BRATEZAControls
{
    /// <summary>
    /// A text column of the program's grids.
    /// </summary>
    public class BRATEZADataGridActiveCellColumn : DataGridTextBoxColumn
    {
    }
}

namespace BRATEZA.GUIControlLibs
{
    /// <summary>
    /// The program's grid: its last column can take the width the others leave.
    /// </summary>
    public class BRATEZADataGrid : DataGrid
    {
        private bool m_bLastColumnMaxSize;

        public void SetLastColumnMaxSize(bool bMaxSize)
        {
            m_bLastColumnMaxSize = bMaxSize;
            SizeLastColumn();
        }

        protected override void OnResize(System.EventArgs e)
        {
            base.OnResize(e);
            SizeLastColumn();
        }

        private void SizeLastColumn()
        {
            if (!m_bLastColumnMaxSize || TableStyles.Count == 0 || TableStyles[0].GridColumnStyles.Count == 0)
            {
                return;
            }
            GridColumnStylesCollection oColumns = TableStyles[0].GridColumnStyles;
            int iWidth = ClientSize.Width - SystemInformation.VerticalScrollBarWidth - 4;
            for (int i = 0; i < oColumns.Count - 1; i++)
            {
                iWidth -= oColumns[i].Width;
            }
            if (iWidth > 0)
            {
                oColumns[oColumns.Count - 1].Width = iWidth;
            }
        }
    }
}
