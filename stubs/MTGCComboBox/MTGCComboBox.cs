// Stand-in for MTGCComboBox (a third-party multi-column Windows Forms combo box, global namespace):
// only the members 010's TimezoneSelector uses. Rows of SourceDataTable become items whose columns
// are the SourceDataString columns; the list draws the columns side by side (ColumnWidth "w1;w2").
// The box itself stays editable, so Text may hold a label that is no item.
using System;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

public class MTGCComboBoxItem
{
    public MTGCComboBoxItem(string col1, string col2)
    {
        Col1 = col1;
        Col2 = col2;
    }

    public string Col1 { get; }
    public string Col2 { get; }
    /// <summary>The text the closed box shows: the first column.</summary>
    public string Text => Col1;
    public override string ToString() => Text;
}

public class MTGCComboBox : ComboBox
{
    public enum TipiBordi { Fixed3D, FlatXP }
    public enum CustomDropDownStyle { DropDown, DropDownList }
    public enum CaricamentoCombo { ComboBoxItem, DataTable }

    private DataTable sourceDataTable;

    public Color ArrowBoxColor { get; set; }
    public Color ArrowColor { get; set; }
    public Color DisabledArrowBoxColor { get; set; }
    public Color DisabledArrowColor { get; set; }
    public Color DisabledBackColor { get; set; }
    public Color DisabledBorderColor { get; set; }
    public Color DisabledForeColor { get; set; }
    public Color DropDownBackColor { get; set; }
    public Color DropDownForeColor { get; set; }
    public Color GridLineColor { get; set; }
    public Control BindedControl { get; set; }
    public new TipiBordi BorderStyle { get; set; }
    public CharacterCasing CharacterCasing { get; set; }
    public int ColumnNum { get; set; }
    public string ColumnWidth { get; set; } = "100;100";
    public bool GridLineHorizontal { get; set; }
    public bool GridLineVertical { get; set; }
    public bool ManagingFastMouseMoving { get; set; }
    public int ManagingFastMouseMovingInterval { get; set; }
    public CaricamentoCombo LoadingType { get; set; }
    public new CustomDropDownStyle DropDownStyle { get; set; }
    public string[] SourceDataString { get; set; }

    /// <summary>Fills the list, one item a row, from the columns SourceDataString names.</summary>
    public DataTable SourceDataTable
    {
        get { return sourceDataTable; }
        set
        {
            sourceDataTable = value;
            Items.Clear();
            foreach (DataRow row in value.Rows)
            {
                Items.Add(new MTGCComboBoxItem(row[SourceDataString[0]].ToString(), row[SourceDataString[1]].ToString()));
            }
        }
    }

    public new MTGCComboBoxItem SelectedItem
    {
        get { return (MTGCComboBoxItem)base.SelectedItem; }
        set { base.SelectedItem = value; }
    }

    private bool changedWhileDropped;

    /// <summary>
    /// A pick reaches the handlers once the list has closed: Mono's list changes the selection
    /// while it is still dropped down, and the change is held until OnDropDownClosed.
    /// </summary>
    protected override void OnSelectedIndexChanged(EventArgs e)
    {
        changedWhileDropped = DroppedDown;
        if (!changedWhileDropped)
        {
            base.OnSelectedIndexChanged(e);
        }
    }

    protected override void OnDropDownClosed(EventArgs e)
    {
        base.OnDropDownClosed(e);
        if (changedWhileDropped)
        {
            OnSelectedIndexChanged(e);
        }
    }

    protected override void OnDrawItem(DrawItemEventArgs e)
    {
        e.DrawBackground();
        if (e.Index >= 0)
        {
            var item = (MTGCComboBoxItem)Items[e.Index];
            int first = ColumnWidth.Split(';').Select(int.Parse).First();
            bool selected = (e.State & DrawItemState.Selected) != 0;
            using (Brush brush = new SolidBrush(selected ? DropDownForeColor : ForeColor))
            {
                e.Graphics.DrawString(item.Col1, e.Font, brush, e.Bounds.Left, e.Bounds.Top);
                e.Graphics.DrawString(item.Col2, e.Font, brush, e.Bounds.Left + first, e.Bounds.Top);
            }
        }
        base.OnDrawItem(e);
    }
}
