/*
 * Captures the state of a form's custom input controls into one case-insensitive sorted list keyed
 * by control name, and writes that list back onto the controls. FillControlList clears the list
 * and walks the control tree through AddItem, which recurses into plain containers and hands
 * leaves and user controls to AddItem2. FillControls walks the tree the same way through
 * FillControl to FillControl2, so a capture and a restore on the same form reach the same
 * controls. Both per-control methods switch the thread to a fixed en-CA culture, so text written
 * on capture parses the same way on restore, and the two entry points put the caller's culture
 * back afterwards. Depending on the control type, values are stored as strings, boxed values or
 * table objects, and each read path expects the form its write path produced.
 */
using System;
using System.Collections;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Data;
using System.IO.IsolatedStorage;
using System.Globalization;
using System.Security.Cryptography;
using System.Threading;
using System.Windows.Forms;
using MiteTix.Controls;
using CheckBox = MiteTix.Controls.CheckBox;
using RadioButton = MiteTix.Controls.RadioButton;
using ComboBox = MiteTix.Controls.ComboBox;

namespace MiteTix.Utilities
{
    /// <summary>
    /// Holds one snapshot of control values, which can also be read and changed through the indexer
    /// or the public field, copied into another SortedList or compared with one.
    /// </summary>
    public class UDTSortedList
    {
        /// <summary>
        /// Keys compare without regard to case, so "txtAge" and "TXTAGE" are one key. Because
        /// AddItem2 uses Add, two saved controls whose names match this way make the second Add
        /// throw ArgumentException.
        /// </summary>
        public SortedList ControlList = CollectionsUtil.CreateCaseInsensitiveSortedList();
        public int OmegaYear;

        #region CONSTRUCTORS
        public UDTSortedList()
        {
        }
        #endregion

        #region PROPERTIES
        
        /// <summary>
        /// Reading a missing key returns null rather than throwing, and the restore code relies on
        /// this for its defaults. Writing adds the key or replaces its value, unlike Add.
        /// </summary>
        public object this[string key]
        {
            get { return ControlList[key]; }
            set { ControlList[key] = value; }
        }
        #endregion

        /// <summary>
        /// Empties the target first, then adds each key in this list's sorted order with its value,
        /// so the target ends up holding exactly these entries.
        /// </summary>
        public void CopyTo(SortedList cL)
        {
            cL.Clear();
            for (int i = 0; i < ControlList.Count; ++i)
            {
                cL.Add(ControlList.GetKey(i), ControlList[ControlList.GetKey(i)]);
            }
        }

        /// <summary>
        /// Compares values with object.Equals, so equal strings and boxed values match even when
        /// built separately. Keys that are only in cL are never
        /// checked, so a superset of this list still returns true.
        /// </summary>
        public Boolean Equals(SortedList cL)
        {
            Boolean flag = true;
            // The loop tests the flag and so stops at the first mismatch; an empty list returns
            // true.
            for (int i = 0; i < ControlList.Count && flag == true; ++i)
            {
                if (!cL.ContainsKey(ControlList.GetKey(i))) flag = false;
                // Values that don't override Equals, such as a DataTable, match only when they are
                // the same instance, so two snapshots whose tables hold equal contents compare
                // unequal.
                if (!object.Equals(cL[ControlList.GetKey(i)], ControlList[ControlList.GetKey(i)])) flag = false;
            }
            return flag;
        }

        public void FillControls(Control aControl)
        {
            // The culture is saved because FillControl2 sets en-CA for every control it visits; it
            // is put back only after the whole walk.
            System.Globalization.CultureInfo oldCulture = System.Threading.Thread.CurrentThread.CurrentCulture;
            // Only the direct children are visited here, each through FillControl, so the passed
            // control itself is never filled.
            foreach (Control control in aControl.Controls)
            {
                FillControl(control);
            }
            System.Threading.Thread.CurrentThread.CurrentCulture = oldCulture;
        }
	public void FillControl(Control aControl)
        {
        	// A control that has children and is not a UserControl counts as a container, and only
        	// its children are visited. A UserControl, or a control without children, goes to
        	// FillControl2 as one unit. Example: a Panel holding a TextBoxString named "txtName"
        	// enters the loop, and txtName, having no children, reaches FillControl2.
        	if(aControl.Controls.Count > 0 && !(aControl is UserControl))
                {
	                foreach(Control control in aControl.Controls)
	                {
                		if(control.Controls.Count > 0)
                		{
		                	// A UserControl with children is filled only under its own name and
		                	// its inner controls are never visited; any other control with
		                	// children is recursed into.
		                	if(control is UserControl) FillControl2(control);
		                	else FillControl(control);
				}
				else
				{
                                    if (control.Parent is UserControl) continue;
                                    FillControl2(control);
				}
				
			}
			
		}
		else
		{
			FillControl2(aControl);
		}
	}
	
        public void FillControl2(Control aControl)
        {
            // en-CA with user overrides turned off fixes the date and number formats that Convert
            // and Parse use below to the ones AddItem2 wrote with. It is not restored here, so a
            // direct call leaves the thread in en-CA.
            Thread.CurrentThread.CurrentCulture
		= new CultureInfo("en-CA",false);

            // The type tests run in order and the first match wins, so a subclass of an earlier
            // type takes that type's branch; controls of other types are left untouched.
            if (aControl is CheckBox)
            {
                CheckBox cBox = (CheckBox)aControl;
                // Capture writes bool.ToString text, "True" or "False". Anything else, including a
                // missing key (null) or lower-case "true", unchecks the box, and a stored value
                // that is not a string throws on the cast.
                if ((string)ControlList[cBox.Name] == "True") cBox.Checked = true;
                else cBox.Checked = false;
            }
            else if (aControl is DatePicker)
            {
                DatePicker dPicker = (DatePicker)aControl;
		// Convert.ToInt32 of a missing key (null) gives 0.
		dPicker.Age = Convert.ToInt32(ControlList[dPicker.Name]);
		// The date is kept under the name plus "_Date"; without it the control falls back to its
		// own DefaultValue.
		if (ControlList[dPicker.Name + "_Date"] == null) 
	        {
			dPicker.Value = dPicker.DefaultValue;
	        }
		else if(ControlList[dPicker.Name + "_Date"] is string)
		{
		    dPicker.Value = Convert.ToDateTime(ControlList[dPicker.Name + "_Date"]);
		}
		else
		{
		    dPicker.Value = Convert.ToDateTime(ControlList[dPicker.Name + "_Date"]);
		}
            }
            else if (aControl is DatePicker2)
            {
			DatePicker2 dPicker2 = (DatePicker2)aControl;
			// Unlike DatePicker, this type keeps its date under the bare name and has no age
			// entry.
			if (ControlList[dPicker2.Name] == null) 
	        	{
				dPicker2.Value = dPicker2.DefaultValue;
	        	}
			else
			{
				dPicker2.Value = Convert.ToDateTime(ControlList[dPicker2.Name]);
			}
            }
            else if (aControl is RadioButton)
            {
                RadioButton rButton = (RadioButton)aControl;
                // Uses the same "True" text rule as the CheckBox branch.
                if ((string)ControlList[rButton.Name] == "True") rButton.Checked = true;
                else rButton.Checked = false;
            }
            else if (aControl is TextBoxNumber)
            {
                TextBoxNumber tBoxN = (TextBoxNumber)aControl;
                // dVal stays 0 when the key is missing. TryParse also sets it to 0 when the text
                // is not a number under en-CA, so bad text never throws.
                Double dVal = 0;
                if (ControlList[tBoxN.Name] != null)
                {
                    double.TryParse(ControlList[tBoxN.Name].ToString(), out dVal);
                }
                
                // These three names keep their current value when the key is missing instead of
                // being reset. Example: with no "txtLumpSumPayoutMonth" entry that box stays as it
                // is, while any other box with a missing entry is set to 0; an empty stored string
                // sets either kind to 0.
                if ((tBoxN.Name == "txtIncAtAgeForCalc") || (tBoxN.Name == "txtLumpSumDepositMonth") || (tBoxN.Name == "txtLumpSumPayoutMonth"))
                {
                    if (ControlList[tBoxN.Name] != null)
                    {
                        if (string.IsNullOrEmpty(ControlList[tBoxN.Name].ToString()))
                        { tBoxN.Value = 0; }
                        else { tBoxN.Value = dVal; }
                    }
                }
                else
                {
                    tBoxN.Value = dVal;
                }
            }
            else if (aControl is TextBoxString)
            {
                TextBoxString tBoxS = (TextBoxString)aControl;
                // Convert.ToString of a missing key (null) gives an empty string, so the box is
                // cleared rather than left as it was.
                tBoxS.Value = Convert.ToString(ControlList[tBoxS.Name]);
            }
            else if (aControl is TextboxMasked)
            {
                TextboxMasked tBoxM = (TextboxMasked)aControl;
                tBoxM.Value = Convert.ToString(ControlList[tBoxM.Name]);
            }
            else if (aControl is ComboBox)
            {
                ComboBox comboB = (ComboBox)aControl;
                // A missing key likewise sets an empty choice ID.
                comboB.SelectedChoiceID = Convert.ToString(ControlList[comboB.Name]);
            }
            else if (aControl is DateCombos)
            {
                DateCombos dCombos = (DateCombos)aControl;
                // A boxed date stored by AddItem2 becomes text here under en-CA and is parsed back
                // under the same culture.
                var strValue = Convert.ToString(ControlList[dCombos.Name]);
                try
                {
                    // This one exact text, and any text DateTime.Parse rejects, become 1 January
                    // 1900. Example: a missing key gives "", Parse throws FormatException, and the
                    // catch sets 1900/01/01.
                    if (strValue == "01/01/01 12:00:00 AM")
                    {
                        dCombos.Value = DateTime.Parse("1900/01/01");
                    }
                    else
                        dCombos.Value = DateTime.Parse(strValue);
                }
                catch
                {
                    dCombos.Value = DateTime.Parse("1900/01/01");
                }
            }
            else if (aControl is ArrayContainerEx)
            {
                ArrayContainerEx arrayControl = (ArrayContainerEx)aControl;
                // A missing key sets null, and a stored value that is not a DataTable throws
                // InvalidCastException.
                arrayControl.dt = (DataTable)ControlList[arrayControl.Name];
            }
        }

        public void FillControlList(Control aControl)
        {
	    // The caller's culture is saved for the same reason as in FillControls.
	    System.Globalization.CultureInfo oldCulture = System.Threading.Thread.CurrentThread.CurrentCulture;
            // Clearing first is needed because AddItem2 uses Add, which would throw on any key
            // left over from an earlier capture.
            ControlList.Clear();
            foreach (Control control in aControl.Controls)
            {
                AddItem(control);
            }
            System.Threading.Thread.CurrentThread.CurrentCulture = oldCulture;
        }

        public void AddItem(Control aControl)
        {
            // Uses the same traversal as FillControl, so a capture reaches the same controls a
            // restore does.
            if (aControl.Controls.Count > 0 && !(aControl is UserControl))
            {
                foreach (Control control in aControl.Controls)
                {
                    if (control.Controls.Count > 0)
                    {
                        if (control is UserControl) AddItem2(control);
                        else AddItem(control);
                    }
                    else
                    {
                        if (control.Parent is UserControl) continue;
                        AddItem2(control);
                    }
                    
                }

            }
            else
            {
                AddItem2(aControl);
            }

        }

        #region IsSavable
        /// <summary>
        /// Output controls are saved even when hidden; any other control is saved only when Visible
        /// is true. In Windows Forms, Visible reads false when the control or any parent is hidden,
        /// so input controls in a hidden container are left out of the snapshot, and a later
        /// restore treats their keys as missing. Each overload below applies this same rule to its
        /// own type.
        /// </summary>
        private bool IsSavable(CheckBox aControl)
        {
            bool returnValue = false;
            if (aControl.ControlType == ControlType.Output)
            {
                returnValue = true;
            }
            else if (aControl.Visible != false) returnValue = true;
            else returnValue = false;
            return returnValue;
        }

        private bool IsSavable(DatePicker aControl)
        {
            bool returnValue = false;
            if (aControl.ControlType == ControlType.Output)
            {
                returnValue = true;
            }
            else if (aControl.Visible != false) returnValue = true;
            else returnValue = false;
            return returnValue;
        }

        private bool IsSavable(DatePicker2 aControl)
        {
            bool returnValue = false;
            if (aControl.ControlType == ControlType.Output)
            {
                returnValue = true;
            }
            else if (aControl.Visible != false) returnValue = true;
            else returnValue = false;
            return returnValue;
        }

        private bool IsSavable(RadioButton aControl)
        {
            bool returnValue = false;
            if (aControl.ControlType == ControlType.Output)
            {
                returnValue = true;
            }
            else if (aControl.Visible != false) returnValue = true;
            else returnValue = false;
            return returnValue;
        }

        private bool IsSavable(TextBoxNumber aControl)
        {
            bool returnValue = false;
            if (aControl.ControlType == ControlType.Output)
            {
                returnValue = true;
            }
            else if (aControl.Visible != false) returnValue = true;
            else returnValue = false;
            return returnValue;
        }

        private bool IsSavable(TextBoxString aControl)
        {
            bool returnValue = false;
            if (aControl.ControlType == ControlType.Output)
            {
                returnValue = true;
            }
            else if (aControl.Visible != false) returnValue = true;
            else returnValue = false;
            return returnValue;
        }

        private bool IsSavable(TextboxMasked aControl)
        {
            bool returnValue = false;
            if (aControl.ControlType == ControlType.Output)
            {
                returnValue = true;
            }
            else if (aControl.Visible != false) returnValue = true;
            else returnValue = false;
            return returnValue;
        }

        private bool IsSavable(ComboBox aControl)
        {
            bool returnValue = false;
            if (aControl.ControlType == ControlType.Output)
            {
                returnValue = true;
            }
            else if (aControl.Visible != false) returnValue = true;
            else returnValue = false;
            return returnValue;
        }

        private bool IsSavable(DateCombos aControl)
        {
            bool returnValue = false;
            if (aControl.ControlType == ControlType.Output)
            {
                returnValue = true;
            }
            else if (aControl.Visible != false) returnValue = true;
            else returnValue = false;
            return returnValue;
        }

        private bool IsSavable(ArrayContainerEx aControl)
        {
            bool returnValue = false;
            if (aControl.ControlType == ControlType.Output)
            {
                returnValue = true;
            }
            else if (aControl.Visible != false) returnValue = true;
            else returnValue = false;
            return returnValue;
        }

        /// <summary>
        /// Applies the same rule but takes the control type and visibility as plain values.
        /// </summary>
        private bool IsSavable(ControlType cType, bool visibility)
        {
            bool returnValue = false;
            if (cType == ControlType.Output)
            {
                returnValue = true;
            }
            else if (visibility != false) returnValue = true;
            else returnValue = false;
            return returnValue;
        }
        #endregion
        
        public void AddItem2(Control aControl)
        {
            // en-CA here makes the bool, number and date text written below match what
            // FillControl2 parses; for example, a number 1234.5 is written as "1234.5". The
            // culture is not restored here.
            System.Threading.Thread.CurrentThread.CurrentCulture
                = new CultureInfo("en-CA", false);

            if (aControl is CheckBox)
            {
                CheckBox cBox = (CheckBox)aControl;
                if (IsSavable(cBox))
                    ControlList.Add(aControl.Name.ToString(), cBox.Checked.ToString());
            }
            else if (aControl is DatePicker)
            {
                DatePicker dPicker = (DatePicker)aControl;
                if (IsSavable(dPicker))
                {
                    // A DatePicker writes six keys: its age under the bare name, its date under
                    // "_Date", and its parts under "_AgeMonth", "_Year", "_Month" and "_Day".
                    // FillControl2 reads back only the first two. Another control named like one
                    // of these keys makes Add throw.
                    ControlList.Add(aControl.Name.ToString(), dPicker.Age);
                    ControlList.Add(aControl.Name.ToString() + "_Date", dPicker.Value);
                    ControlList.Add(aControl.Name.ToString() + "_AgeMonth", dPicker.AgeMonth);
                    ControlList.Add(aControl.Name.ToString() + "_Year", dPicker.Year);
                    ControlList.Add(aControl.Name.ToString() + "_Month", dPicker.Month);
                    ControlList.Add(aControl.Name.ToString() + "_Day", dPicker.Day);
                }
            }
            else if (aControl is DatePicker2)
            {
                DatePicker2 dPicker2 = (DatePicker2)aControl;
                if (IsSavable(dPicker2))
                {
                    ControlList.Add(aControl.Name.ToString(), dPicker2.Value);
                }
            }
            else if (aControl is RadioButton)
            {
                RadioButton rButton = (RadioButton)aControl;
                if (IsSavable(rButton))
                    ControlList.Add(aControl.Name.ToString(), rButton.Checked.ToString());
            }
            else if (aControl is TextBoxNumber)
            {
                TextBoxNumber tBoxN = (TextBoxNumber)aControl;
                if (IsSavable(tBoxN))
                    ControlList.Add(aControl.Name.ToString(), tBoxN.Value.ToString());
            }
            else if (aControl is TextBoxString)
            {
                TextBoxString tBoxS = (TextBoxString)aControl;
                if (IsSavable(tBoxS))
                    ControlList.Add(aControl.Name.ToString(), tBoxS.Value.ToString());
            }
            else if (aControl is TextboxMasked)
            {
                TextboxMasked tBoxM = (TextboxMasked)aControl;
                if (IsSavable(tBoxM))
                    ControlList.Add(aControl.Name.ToString(), tBoxM.Value.ToString());
            }
            else if (aControl is ComboBox)
            {
                ComboBox comboB = (ComboBox)aControl;
                if (IsSavable(comboB))
                    ControlList.Add(aControl.Name.ToString(),
                        comboB.SelectedChoiceID);
            }
            else if (aControl is DateCombos)
            {
                DateCombos dCombos = (DateCombos)aControl;
                if (IsSavable(dCombos))
                    ControlList.Add(aControl.Name.ToString(), dCombos.Value);
            }
            else if (aControl is ArrayContainerEx)
            {
                ArrayContainerEx arrayControl = (ArrayContainerEx)aControl;
                if (IsSavable(arrayControl))
                    ControlList.Add(aControl.Name.ToString(), arrayControl.dt);
            }
        }

        /// <summary>
        /// Unlike AddItem, this recurses into every control with children, UserControls included,
        /// and removes only leaf names; SortedList.Remove does nothing for a missing key. A control
        /// with children keeps any entry under its own name, and the suffixed keys of a DatePicker
        /// stay in the list.
        /// </summary>
        public void RemoveItem(Control aControl)
        {
            foreach (Control control in aControl.Controls)
            {
                if (control.Controls.Count > 0) RemoveItem(control);
                else ControlList.Remove(control.Name.ToString());
            }
            // When called directly on a leaf, it also removes that control's own name.
            if (aControl.Controls.Count == 0)
            {
                try
                {
                    ControlList.Remove(aControl.Name.ToString());
                }
                catch
                {
                }
            }
        }

    }
}
