/*
 * Runs the main search form as the application's message loop on an STA thread.
 */
using System;
using System.Windows.Forms;

namespace Xam14C_S
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            Application.Run(new frmMain());
        }
    }
}
