// Stand-in for the DevExpress suite (not served by any registry): DevExpress.XtraScheduler.SchedulerStorage.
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

namespace DevExpress.XtraScheduler
{
    /// <summary>Holds the appointments a scheduler shows.</summary>
    public class SchedulerStorage : Component
    {
    }
}
