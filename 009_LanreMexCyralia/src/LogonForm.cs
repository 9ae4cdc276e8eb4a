namespace LanreMex.Cyralia
{
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// Asks for the user name and password that the product's Connect takes. OK closes it with
    /// DialogResult.OK, Cancel (or Escape) with DialogResult.Cancel.
    /// </summary>
    public class LogonForm : Form
    {
        private readonly TextBox _userNameTextBox;
        private readonly TextBox _passwordTextBox;

        public LogonForm()
        {
            this.Text = "Log on";
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.ClientSize = new Size(300, 110);

            this._userNameTextBox = new TextBox { Name = "userNameTextBox", Location = new Point(95, 12), Width = 190 };
            this._passwordTextBox = new TextBox { Name = "passwordTextBox", Location = new Point(95, 42), Width = 190, UseSystemPasswordChar = true };
            Button okButton = new Button { Name = "okButton", Text = "OK", DialogResult = DialogResult.OK, Location = new Point(129, 75) };
            Button cancelButton = new Button { Name = "cancelButton", Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(210, 75) };

            this.Controls.Add(new Label { Text = "User name:", Location = new Point(12, 15), AutoSize = true });
            this.Controls.Add(this._userNameTextBox);
            this.Controls.Add(new Label { Text = "Password:", Location = new Point(12, 45), AutoSize = true });
            this.Controls.Add(this._passwordTextBox);
            this.Controls.Add(okButton);
            this.Controls.Add(cancelButton);
            this.AcceptButton = okButton;
            this.CancelButton = cancelButton;
        }

        public string UserName
        {
            get { return this._userNameTextBox.Text; }
        }

        public string Password
        {
            get { return this._passwordTextBox.Text; }
        }
    }
}
