namespace Talratra.Testplan.Common.TestStep.UI
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows.Forms;

    using DevExpress.XtraEditors;
    using DevExpress.XtraGrid.Columns;
    using DevExpress.XtraGrid.Views.Base;
    using DevExpress.XtraGrid.Views.Grid;

    using Talratra.Settings.Forms;

    /// <summary>
    /// user control for relations
    /// </summary>
    public partial class uctRelations : UserControl
    {
        /// <summary>
        /// list of relations
        /// </summary>
        private List<Relation> _relations = new List<Relation>();

        /// <summary>
        /// settings for handling the form layout
        /// </summary>
        private SettingsHandler _formSettings;

        /// <summary>
        /// list of all containing test steps
        /// </summary>
        private List<TestStepBase> _existingTestSteps;

        /// <summary>
        /// currently selected relation
        /// </summary>
        private Relation _currentRelation;

        /// <summary>
        /// selection form to display existing parent test steps
        /// </summary>
        private frmTestStepSelection _dlgSelection;


        /// <summary>
        /// Initializes a new instance of the <see cref="uctRelations"/> class.
        /// </summary>
        public uctRelations()
        {
            // The grid and buttons exist only after this call, so every event hookup below must
            // follow it.
            this.InitializeComponent();

            // initializes events
            this.viewTestSteps.CustomDrawCell += ViewTestSteps_CustomDrawCell;
            this.viewTestSteps.FocusedRowChanged += ViewTestSteps_FocusedRowChanged;
            // Application.Idle fires once the message loop is running, so the selection window
            // opens after the hosting form is shown and has a ParentForm to own it.
            Application.Idle += Form_Loaded;
            this.btnDelete.Click += BtnDelete_Click;
            this.btnUp.Click += btnUp_Click;
            this.btnDown.Click += BtnDown_Click;
        }


        /// <summary>
        /// after form has been loaded
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void Form_Loaded(object sender, EventArgs e)
        {
            // Unsubscribed first so the selection window opens only on the first idle pass, not on
            // every later one.
            Application.Idle -= Form_Loaded;
            this.ShowSelectionWindow();
        }


        /// <summary>
        /// initializes the control for displaying test step data
        /// </summary>
        /// <param name="relations">list of relations</param>
        /// <param name="currentTestStep">if this test step is given, it will be removed from the list of potential parents</param>
        /// <param name="existingTestSteps">list of all containing test steps</param>
        /// <param name="formSettings">settings for the form</param>
        public void Init(List<Relation> relations, TestStepBase currentTestStep, List<TestStepBase> existingTestSteps, SettingsHandler formSettings)
        {
            // A copy is taken so removing the current test step does not alter the caller's list;
            // Remove does nothing when the step is null or absent.
            this._existingTestSteps = existingTestSteps.ToList();
            this._existingTestSteps.Remove(currentTestStep);
            this._formSettings = formSettings;

            // prepare data source
            relations.ForEach(r => { this._relations.Add(r.Clone());  });
            // The grid binds to the private list of clones, so edits here stay out of the caller's
            // relations until Save is called.
            this.gridTestSteps.DataSource = this._relations;
            this.UpdateButtonStatus();
        }

        /// <summary>
        /// saves the relations
        /// </summary>
        /// <param name="relations">relations</param>
        public void Save(List<Relation> relations)
        {
            // The caller's list is replaced in place, so every holder of that list reference sees
            // the edited relations.
            relations.Clear();
            relations.AddRange(this._relations);
        }


        /// <summary>
        /// shows the selection dialog for test steps
        /// </summary>
        private void ShowSelectionWindow()
        {
            // Only one selection window exists at a time; the field is cleared when it closes, so
            // a later call builds a fresh one.
            if (this._dlgSelection == null)
            {
                this._dlgSelection = new frmTestStepSelection(this._formSettings);
                this._dlgSelection.Init(this._existingTestSteps);
                this._dlgSelection.FormClosed += DlgSelection_FormClosed;
                this._dlgSelection.DoubleClickTestStep += DlgSelection_DoubleClickTestStep;

                //  set owner as mainform
                this._dlgSelection.Show(this.ParentForm);
            }

            // Reached for both a new and an already open window, so pressing add again raises the
            // open one instead of opening a second.
            this._dlgSelection.BringToFront();
        }

        /// <summary>
        /// updates the status of the buttons
        /// </summary>
        private void UpdateButtonStatus()
        {
            // Up and down are enabled with any selection; MoveUp and MoveDown ignore the first and
            // last row themselves.
            this.btnDelete.Enabled = this._currentRelation != null;

            this.btnUp.Enabled = this._currentRelation != null;
            this.btnDown.Enabled = this._currentRelation != null;
        }


        /// <summary>
        /// deletes the current relation
        /// </summary>
        private void DeleteRelation()
        {
            // Guards the case where no row is focused, such as an empty list.
            if (this._currentRelation == null)
            {
                return;
            }

            // ask user
            if (XtraMessageBox.Show(Properties.Resources.Msg_Confirm_DeleteRelation, Properties.Resources.Msg_TitleQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
            {
                return;
            }

            // delete current relation and update order
            this._relations.Remove(this._currentRelation);
            // Renumbers Order so it stays 0..Count-1 without a gap where the deleted entry was.
            this.UpdateOrder();
            // The grid may not move focus after a removal, so the current relation and the buttons
            // are refreshed here directly.
            this._currentRelation = this.viewTestSteps.GetRow(this.viewTestSteps.FocusedRowHandle) as Relation;
            this.UpdateButtonStatus();
        }

        /// <summary>
        /// moves current relation up
        /// </summary>
        private void MoveUp()
        {
            if (this._currentRelation == null)
            {
                return;
            }

            // move current relation in list
            Relation r = this._currentRelation;
            int index = this._relations.IndexOf(r);
            
            // The first entry cannot move up; leaving here keeps Insert from receiving -1.
            if (index == 0)
            {
                return;
            }

            // Remove then Insert at index-1 swaps with the previous entry, e.g. moving index 2 in
            // [A,B,C] gives [A,C,B].
            this._relations.Remove(r);
            this._relations.Insert(index - 1, r);

            // update order
            this.UpdateOrder();
            // Focus is set by object, not by index, so the moved relation stays selected after the
            // refresh.
            this.viewTestSteps.FocusedRowHandle = this.viewTestSteps.FindRow(r);
        }


        /// <summary>
        /// moves current relation down
        /// </summary>
        private void MoveDown()
        {
            if (this._currentRelation == null)
            {
                return;
            }

            // move current relation in list
            Relation r = this._currentRelation;
            int index = this._relations.IndexOf(r);
            
            // The last entry cannot move down; for an empty list this also compares -1 against -1.
            if (index == this._relations.Count -1)
            {
                return;
            }

            // After Remove the list is one shorter, so Insert at index+1 places the entry right
            // after its former neighbour.
            this._relations.Remove(r);
            this._relations.Insert(index + 1, r);

            // update order
            this.UpdateOrder();
            this.viewTestSteps.FocusedRowHandle = this.viewTestSteps.FindRow(r);
        }

        /// <summary>
        /// updates the order in the list
        /// </summary>
        private void UpdateOrder()
        {
            // gets index from list
            this._relations.ForEach(r => 
            {
                // IndexOf scans by equality, so Order stays contiguous only while no relation
                // appears twice in the list.
                r.Order = this._relations.IndexOf(r);
            });

            // refreshes data source list
            this.gridTestSteps.RefreshDataSource();
        }


        /// <summary>
        /// after focused row has been changed
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void ViewTestSteps_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            // GetRow returns null for an invalid handle such as an empty grid, which clears the
            // selection and disables the buttons.
            this._currentRelation = this.viewTestSteps.GetRow(e.FocusedRowHandle) as Relation;
            this.UpdateButtonStatus();
        }


        /// <summary>
        /// after drawing cell
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void ViewTestSteps_CustomDrawCell(object sender, RowCellCustomDrawEventArgs e)
        {
            // This column has no FieldName in the designer, so its text is filled in only here.
            if (string.Equals(e.Column.Name, "colTestStepType"))
            {
                Relation r = this.viewTestSteps.GetRow(e.RowHandle) as Relation;

                if (r == null)
                {
                    return;
                }

                // The displayed name comes from the test step type, not from data bound to the
                // row.
                TestStepTypeInfo ts = TestStepTypeInfo.GetByType(r.TestStep.TestStepType);

                e.DisplayText = ts.DisplayName;
            }
        }


        /// <summary>
        /// on button delete
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void BtnDelete_Click(object sender, EventArgs e)
        {
            this.DeleteRelation();
        }

        /// <summary>
        /// on button up
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void btnUp_Click(object sender, EventArgs e)
        {
            this.MoveUp();
        }

        /// <summary>
        /// on button down
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void BtnDown_Click(object sender, EventArgs e)
        {
            this.MoveDown();
        }


        /// <summary>
        /// on click button add
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void btnAdd_Click(object sender, EventArgs e)
        {
            this.ShowSelectionWindow();
        }

        /// <summary>
        /// on double click test step in selection window
        /// </summary>
        /// <param name="testStep">test step</param>
        private void DlgSelection_DoubleClickTestStep(TestStepBase testStep)
        {
            // check wether test step is already a relation
            if (this._relations.Any(r => r.TestStep.Number == testStep.Number))
            {
                return;
            }

            // add test step to relations
            this._relations.Add(new Relation { TestStep = testStep, Order = this._relations.Count });
            this.gridTestSteps.RefreshDataSource();
        }


        /// <summary>
        /// on closed form
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">event args</param>
        private void DlgSelection_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Clearing the field lets the next add request create a new window instead of using a
            // closed one.
            this._dlgSelection.FormClosed -= DlgSelection_FormClosed;
            this._dlgSelection = null;
        }
    }
}
