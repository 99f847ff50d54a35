// Stand-in for the logon control SAPLogonCtrl (not the real control): the logon dialog.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SAPLogonCtrl
{
    /// <summary>System, client, user, password and language; OK tries the logon and shows a refusal in the dialog.</summary>
    public class LogonDialog : Form
    {
        private readonly Connection mConnection;
        private readonly TextBox txtSystem = new TextBox { Name = "txtSystem" };
        private readonly TextBox txtClient = new TextBox { Name = "txtClient" };
        private readonly TextBox txtUser = new TextBox { Name = "txtUser" };
        private readonly TextBox txtPassword = new TextBox { Name = "txtPassword", UseSystemPasswordChar = true };
        private readonly TextBox txtLanguage = new TextBox { Name = "txtLanguage" };
        private readonly Label lblError = new Label { Name = "lblError", ForeColor = Color.Red, AutoSize = false };
        private readonly Button btnOK = new Button { Name = "btnOK", Text = "OK" };
        private readonly Button btnCancel = new Button { Name = "btnCancel", Text = "Cancel", DialogResult = DialogResult.Cancel };

        public LogonDialog(Connection connection)
        {
            mConnection = connection;
            Text = "Logon";
            Name = "LogonDialog";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            MinimizeBox = MaximizeBox = false;
            ClientSize = new Size(300, 230);
            int y = 10;
            foreach (var pair in new[] {
                Tuple.Create("System", txtSystem), Tuple.Create("Client", txtClient), Tuple.Create("User", txtUser),
                Tuple.Create("Password", txtPassword), Tuple.Create("Language", txtLanguage) })
            {
                Controls.Add(new Label { Text = pair.Item1, Location = new Point(10, y + 3), Size = new Size(80, 20) });
                pair.Item2.Location = new Point(100, y);
                pair.Item2.Size = new Size(185, 20);
                Controls.Add(pair.Item2);
                y += 28;
            }
            lblError.Location = new Point(10, y);
            lblError.Size = new Size(280, 20);
            btnOK.Location = new Point(130, y + 28);
            btnCancel.Location = new Point(210, y + 28);
            Controls.AddRange(new Control[] { lblError, btnOK, btnCancel });
            AcceptButton = btnOK;
            CancelButton = btnCancel;

            txtSystem.Text = connection.System;
            txtClient.Text = connection.Client;
            txtUser.Text = connection.User;
            txtLanguage.Text = connection.Language;
            txtSystem.ReadOnly = txtClient.ReadOnly = !connection.Enabled;
            btnOK.Click += OnOK;
        }

        private void OnOK(object sender, EventArgs e)
        {
            mConnection.System = txtSystem.Text;
            mConnection.Client = txtClient.Text;
            mConnection.User = txtUser.Text;
            mConnection.Password = txtPassword.Text;
            mConnection.Language = txtLanguage.Text;
            string error = mConnection.TryOpen();
            if (error == null)
            {
                DialogResult = DialogResult.OK;
                Close();
            }
            else
            {
                lblError.Text = error;
                txtPassword.Text = "";
            }
        }
    }
}
