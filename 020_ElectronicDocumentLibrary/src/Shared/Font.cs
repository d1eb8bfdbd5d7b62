using System.Drawing;
using System.Windows.Forms;


namespace Shared
{
    /// <summary>
    /// Clase para manejar los cuadros de dialogos con las fuentes.
    /// </summary>
    public static class Font
    {
        private static FontDialog fontDialog;
        /// <summary>
        /// Muestra un cuadro de dialogo de la fuente.
        /// </summary>
        /// <param name="pCurrentFont">Fuente a mostrar</param>
        /// <param name="pCurrentColor">Color a mostrar</param>
        /// <returns></returns>
        public static bool Select(ref System.Drawing.Font pCurrentFont, ref Color pCurrentColor)
        {
            // One dialog is created on first use and reused on later calls.
            if (fontDialog == null)
            {
                fontDialog = new FontDialog();
            }

            fontDialog.Font = pCurrentFont;
            fontDialog.Color = pCurrentColor;

            // On cancel the ref arguments keep the values passed in.
            if (fontDialog.ShowDialog() != DialogResult.OK)
            {
                return false;
            }

            pCurrentFont = fontDialog.Font;
            pCurrentColor = fontDialog.Color;

            return true;
        }
    }
}
