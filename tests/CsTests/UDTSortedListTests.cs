/*
 * Checks that UDTSortedList.FillControlList records the values of a form's controls, including
 * controls nested in a panel, and that FillControls writes them back. Hidden controls are recorded
 * only when their ControlType is Output.
 */
using System.Windows.Forms;
using MiteTix.Controls;
using MiteTix.Utilities;
using Xunit;
using CheckBox = MiteTix.Controls.CheckBox;

public class UDTSortedListTests
{
    [Fact]
    public void FillControlsRestoresWhatFillControlListSaved()
    {
        using (var form = new Form())
        {
            var chk = new CheckBox { Name = "chkGoToPDF" };
            var num = new TextBoxNumber { Name = "txtCurrSav" };
            var str = new TextBoxString { Name = "txtClFName", TextBoxType = StringTextBoxType.Name };
            var panel = new Panel();
            panel.Controls.Add(str);
            form.Controls.Add(chk);
            form.Controls.Add(num);
            form.Controls.Add(panel);
            // The form is shown so that its controls report Visible as true; on a form that is not
            // shown, every control reads as hidden.
            form.Show();
            chk.Checked = true;
            num.Value = 25000;
            str.Value = "Jane";

            var udt = new UDTSortedList();
            udt.FillControlList(form);
            // Every value is changed after the list is filled, so the assertions pass only if
            // FillControls puts the saved values back.
            chk.Checked = false;
            num.Value = 1;
            str.Value = "Joe";
            udt.FillControls(form);

            Assert.True(chk.Checked);
            Assert.Equal(25000, num.Value);
            Assert.Equal("Jane", str.Value);
        }
    }

    [Fact]
    public void HiddenInputIsLeftOutButHiddenOutputIsSaved()
    {
        using (var form = new Form())
        {
            // Both controls stay hidden after Show; they differ only in ControlType.
            var input = new TextBoxNumber { Name = "txtInput", Visible = false };
            var output = new TextBoxNumber { Name = "txtOutput", Visible = false, ControlType = ControlType.Output };
            form.Controls.Add(input);
            form.Controls.Add(output);
            form.Show();

            var udt = new UDTSortedList();
            udt.FillControlList(form);

            // A hidden input is left out of ControlList, while a hidden output is kept.
            Assert.False(udt.ControlList.ContainsKey("txtInput"));
            Assert.True(udt.ControlList.ContainsKey("txtOutput"));
        }
    }
}
