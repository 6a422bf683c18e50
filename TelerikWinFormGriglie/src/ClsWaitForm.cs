using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace GestoreMessaggi
{
    /// <summary>
    /// Finestra di attesa: resta aperta mentre il lavoro passato viene eseguito e si chiude al termine
    /// </summary>
    public static class ClsWaitForm
    {
        public static void ShowWaitForm(Action lavoro)
        {
            Exception errore = null;
            using (RadForm attesa = new RadForm())
            {
                RadLabel lblAttesa = new RadLabel();
                lblAttesa.Location = new System.Drawing.Point(20, 20);
                lblAttesa.Text = "Elaborazione in corso, attendere...";
                attesa.Controls.Add(lblAttesa);
                attesa.ClientSize = new System.Drawing.Size(260, 60);
                attesa.ControlBox = false;
                attesa.FormBorderStyle = FormBorderStyle.FixedDialog;
                attesa.StartPosition = FormStartPosition.CenterScreen;
                attesa.Text = "Attendere";
                attesa.UseWaitCursor = true;
                attesa.Shown += (sender, e) =>
                {
                    attesa.Refresh();
                    try
                    {
                        lavoro();
                    }
                    catch (Exception ex)
                    {
                        errore = ex;
                    }
                    finally
                    {
                        attesa.Close();
                    }
                };
                attesa.ShowDialog();
            }
            // un errore del lavoro arriva al chiamante come se il lavoro fosse stato eseguito da lui
            if (errore != null)
                throw errore;
        }
    }
}
