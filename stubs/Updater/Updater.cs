// Stand-in for updater.exe, the separate update program that Version › Actualizar starts from the
// program folder. The real updater is not part of this code; this one only says so and closes.
using System.Windows.Forms;

static class Updater
{
    static void Main()
    {
        MessageBox.Show("Actualizador (sustituto): esta instalación no descarga actualizaciones.", "Actualizar");
    }
}
