/*
 * Plain main window; its layout comes entirely from the designer-generated code.
 */
using System.Windows.Forms;

namespace WindowsFormsApplication1
{
    public partial class Form1 : Form
    {
        public Form1()
        {
            InitializeComponent();
        }
    }
}
