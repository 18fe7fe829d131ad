/*
 * A WinForms editor that binds a numeric control to an aCycleBytesOptions instance and writes user
 * edits back to its Value. Prepare must run before edits take effect.
 */
using System;
using System.Windows.Forms;

namespace CustomActionsCS
{
    internal partial class aCycleBytesUI : UserControl
    {
        private aCycleBytesOptions opt;


        public aCycleBytesUI()
        {
            InitializeComponent();

            nudValue.ValueChanged += new EventHandler(nudValue_ValueChanged);
        }

        /// <summary>
        /// Starts true so that ValueChanged events fired before any Prepare call do not touch the
        /// still-null options.
        /// </summary>
        bool _silent = true;
        internal void Prepare(ref aCycleBytesOptions aOptions)
        {
            opt = aOptions;

            _silent = true;
            // Setting the control fires ValueChanged; _silent stops that from writing back and
            // raising a spurious options change.
            nudValue.Value = opt.Value;
            _silent = false;
        }

        private void nudValue_ValueChanged(object sender, EventArgs e)
        {
            if (_silent)
                return;

            // The decimal value from the control is cast to short.
            opt.Value = (short)nudValue.Value;
        }
    }
}
