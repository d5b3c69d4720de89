// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraSpellChecker.SpellChecker.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Globalization;

namespace DevExpress.XtraSpellChecker
{
    /// <summary>Spell checking of the text controls of a container. It checks against the dictionaries it is
    /// given; the files give it none, so every text is accepted and nothing is marked.</summary>
    public class SpellChecker : Component
    {
        private readonly Dictionary<Control, bool> showMenu = new Dictionary<Control, bool>();
        private readonly Dictionary<Control, OptionsSpelling> options = new Dictionary<Control, OptionsSpelling>();

        public SpellChecker() { }

        public SpellChecker(IContainer container) : this()
        {
            container?.Add(this);
        }

        public Control ParentContainer { get; set; }
        public CultureInfo Culture { get; set; } = CultureInfo.CurrentCulture;
        public SpellCheckMode SpellCheckMode { get; set; } = SpellCheckMode.OnDemand;
        public CheckAsYouTypeOptions CheckAsYouTypeOptions { get; } = new CheckAsYouTypeOptions();

        public event FormShowingEventHandler CheckCompleteFormShowing;

        /// <summary>Whether the control's context menu offers spelling suggestions.</summary>
        public void SetShowSpellCheckMenu(Control control, bool show)
        {
            showMenu[control] = show;
        }

        public void SetSpellCheckerOptions(Control control, OptionsSpelling value)
        {
            options[control] = value;
        }
    }
}
