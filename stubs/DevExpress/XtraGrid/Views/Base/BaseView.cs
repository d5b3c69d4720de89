// Stands in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views.Base.BaseView, the base of the views a grid
// control shows its data through. The view raises the mouse, keyboard and focus events of the grid it is shown in.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.XtraGrid.Views.Base
{
    public class BaseView : Component, ISupportInitialize
    {
        private GridControl gridControl;
        private int updating;
        private int initializing;

        public event EventHandler Click;
        public event EventHandler DoubleClick;
        public event MouseEventHandler MouseDown;
        public event MouseEventHandler MouseUp;
        public event MouseEventHandler MouseMove;
        public event KeyEventHandler KeyDown;
        public event KeyEventHandler KeyUp;
        public event KeyPressEventHandler KeyPress;
        public event EventHandler GotFocus;
        public event EventHandler LostFocus;

        public string Name { get; set; }
        public int DetailHeight { get; set; } = 350;
        public int LevelIndent { get; set; }
        public string PaintStyleName { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public string ViewCaption { get; set; }

        // The grid control this view belongs to.
        public GridControl GridControl
        {
            get { return gridControl; }
            set
            {
                if (gridControl == value) return;
                gridControl = value;
                if (gridControl != null) gridControl.ViewCollection.Add(this);
            }
        }

        internal void SetGridControl(GridControl grid)
        {
            gridControl = grid;
        }

        // True while this view is the one its grid control shows.
        internal bool IsShown
        {
            get { return gridControl != null && gridControl.MainView == this; }
        }

        internal bool IsUpdating
        {
            get { return updating > 0 || initializing > 0; }
        }

        public void BeginInit()
        {
            initializing++;
        }

        public void EndInit()
        {
            if (initializing > 0) initializing--;
            if (!IsUpdating) OnEndUpdate();
        }

        public virtual void BeginUpdate()
        {
            updating++;
        }

        public virtual void EndUpdate()
        {
            if (updating > 0) updating--;
            if (!IsUpdating) OnEndUpdate();
        }

        internal virtual void OnEndUpdate()
        {
        }

        public void Focus()
        {
            if (gridControl != null) gridControl.Focus();
        }

        public void Invalidate()
        {
            if (IsShown) gridControl.Invalidate();
        }

        // Called when the view starts or stops being shown by its grid control.
        internal virtual void Attach(GridControl grid)
        {
            grid.Click += OnGridClick;
            grid.DoubleClick += OnGridDoubleClick;
            grid.MouseDown += OnGridMouseDown;
            grid.MouseUp += OnGridMouseUp;
            grid.MouseMove += OnGridMouseMove;
            grid.KeyDown += OnGridKeyDown;
            grid.KeyUp += OnGridKeyUp;
            grid.KeyPress += OnGridKeyPress;
            grid.GotFocus += OnGridGotFocus;
            grid.LostFocus += OnGridLostFocus;
        }

        internal virtual void Detach(GridControl grid)
        {
            grid.Click -= OnGridClick;
            grid.DoubleClick -= OnGridDoubleClick;
            grid.MouseDown -= OnGridMouseDown;
            grid.MouseUp -= OnGridMouseUp;
            grid.MouseMove -= OnGridMouseMove;
            grid.KeyDown -= OnGridKeyDown;
            grid.KeyUp -= OnGridKeyUp;
            grid.KeyPress -= OnGridKeyPress;
            grid.GotFocus -= OnGridGotFocus;
            grid.LostFocus -= OnGridLostFocus;
        }

        internal virtual void OnDataSourceChanged()
        {
        }

        private void OnGridClick(object sender, EventArgs e) { Click?.Invoke(this, e); }
        private void OnGridDoubleClick(object sender, EventArgs e) { DoubleClick?.Invoke(this, e); }
        private void OnGridMouseDown(object sender, MouseEventArgs e) { MouseDown?.Invoke(this, e); }
        private void OnGridMouseUp(object sender, MouseEventArgs e) { MouseUp?.Invoke(this, e); }
        private void OnGridMouseMove(object sender, MouseEventArgs e) { MouseMove?.Invoke(this, e); }
        private void OnGridKeyDown(object sender, KeyEventArgs e) { KeyDown?.Invoke(this, e); }
        private void OnGridKeyUp(object sender, KeyEventArgs e) { KeyUp?.Invoke(this, e); }
        private void OnGridKeyPress(object sender, KeyPressEventArgs e) { KeyPress?.Invoke(this, e); }
        private void OnGridGotFocus(object sender, EventArgs e) { GotFocus?.Invoke(this, e); }
        private void OnGridLostFocus(object sender, EventArgs e) { LostFocus?.Invoke(this, e); }
    }
}
