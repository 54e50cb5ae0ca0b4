/*
 * Entry point: turns on visual styles and GDI text rendering for new controls, then runs the
 * thermostat window on this thread until it closes.
 */
using System;
using System.Windows.Forms;

namespace CalmeVo
{
    static class Program
    {
        /// <summary>
        /// Runs the thermostat window.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new Thermostates_Main_Form());
        }
    }
}
