using System.Windows.Forms;

namespace Shared
{
    /// <summary>
    /// Clase para tareas de la interfaz.
    /// </summary>
    public static class GUI
    {
        /// <summary>
        /// Only one saved cursor exists; calling HourGlass twice before RestoreCursor saves the
        /// wait cursor over the original.
        /// </summary>
        private static Cursor cursor;

        /// <summary>
        /// Convierte el cursor en un cursor de carga.
        /// </summary>
        public static void HourGlass()
        {
            cursor = Cursor.Current;
            Cursor.Current = Cursors.WaitCursor;
        }

        /// <summary>
        /// Restaura el cursor anterior.
        /// </summary>
        public static void RestoreCursor()
        {
            Cursor.Current = cursor;
            // Cleared so the saved cursor is not held after it is restored.
            cursor = null;

        }

        /// <summary>
        /// Muestra un mensaje.
        /// </summary>
        /// <param name="message">Mensaje a mostrar.</param>
        public static void ShowMessage(string message)
        {
            MessageBox.Show(message);
        }
    }
}
