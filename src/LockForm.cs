/*
 * Shows a borderless, always-on-top password prompt centered on screen, with a masked box of up to
 * 50 characters and Unlock and Exit buttons. Unlock hashes the typed text and hands the check to
 * LockerModule.PasswordMatches. On a match it shows MainForm and closes itself; otherwise it shows
 * a message picked by the Preferences.Language setting. Loading the form first runs the update
 * check and then closes the start form.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

[DesignerGenerated]
public sealed class LockForm : Form
{
    public LockForm()
    {
        Load += LockForm_Load;
        // InitializeComponent assigns the buttons through their properties, and those setters are
        // what attach the Click handlers.
        InitializeComponent();
    }

    [DebuggerNonUserCode]
    protected override void Dispose(bool disposing)
    {
        try
        {
            // Components are released only on an explicit dispose; the finally block still runs
            // the base cleanup if that throws.
            if (disposing && components != null)
            {
                components.Dispose();
            }
        }
        finally
        {
            base.Dispose(disposing);
        }
    }

    /// <summary>
    /// Control names, captions, the font family and the icon resource key are all produced at run
    /// time by StringDecoder.Decode.
    /// </summary>
    [DebuggerStepThrough]
    private void InitializeComponent()
    {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LockForm));
        ExitButton = new System.Windows.Forms.Button();
        UnlockButton = new System.Windows.Forms.Button();
        PromptLabel = new System.Windows.Forms.Label();
        PasswordBox = new System.Windows.Forms.TextBox();
        this.SuspendLayout();
        //
        // ExitButton
        //
        ExitButton.BackColor = System.Drawing.Color.Transparent;
        ExitButton.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke;
        ExitButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black;
        ExitButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray;
        ExitButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        ExitButton.ForeColor = System.Drawing.Color.WhiteSmoke;
        ExitButton.Location = new System.Drawing.Point(255, 58);
        ExitButton.Name = StringDecoder.Decode("}JKKPQ\u000E");
        ExitButton.Size = new System.Drawing.Size(75, 23);
        ExitButton.TabIndex = 0;
        ExitButton.Text = StringDecoder.Decode("|^Q\\ZS");
        ExitButton.UseVisualStyleBackColor = false;
        //
        // UnlockButton
        //
        UnlockButton.BackColor = System.Drawing.Color.Transparent;
        UnlockButton.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke;
        UnlockButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black;
        UnlockButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray;
        UnlockButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        UnlockButton.ForeColor = System.Drawing.Color.WhiteSmoke;
        UnlockButton.Location = new System.Drawing.Point(174, 58);
        UnlockButton.Name = StringDecoder.Decode("}JKKPQ\r");
        UnlockButton.Size = new System.Drawing.Size(75, 23);
        UnlockButton.TabIndex = 1;
        UnlockButton.Text = StringDecoder.Decode("sPXVQ");
        UnlockButton.UseVisualStyleBackColor = false;
        //
        // PromptLabel
        //
        PromptLabel.AutoSize = true;
        PromptLabel.BackColor = System.Drawing.Color.Transparent;
        PromptLabel.Font = new System.Drawing.Font(StringDecoder.Decode("rV\\MPLPYK\u001Fl^QL\u001FlZMVY"), 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
        PromptLabel.ForeColor = System.Drawing.Color.WhiteSmoke;
        PromptLabel.Location = new System.Drawing.Point(13, 9);
        PromptLabel.Name = StringDecoder.Decode("s^]ZS\u000E");
        PromptLabel.Size = new System.Drawing.Size(82, 20);
        PromptLabel.TabIndex = 2;
        PromptLabel.Text = StringDecoder.Decode("o^LLHPM[\u0005");
        //
        // PasswordBox
        //
        PasswordBox.Location = new System.Drawing.Point(12, 32);
        PasswordBox.MaxLength = 50;
        PasswordBox.Name = StringDecoder.Decode("kZGK}PG\u000E");
        PasswordBox.PasswordChar = '*';
        PasswordBox.Size = new System.Drawing.Size(317, 20);
        PasswordBox.TabIndex = 3;
        this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.BackColor = System.Drawing.Color.FromArgb(41, 41, 41);
        this.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
        this.ClientSize = new System.Drawing.Size(335, 87);
        this.Controls.Add(this.PasswordBox);
        this.Controls.Add(this.PromptLabel);
        this.Controls.Add(this.UnlockButton);
        this.Controls.Add(this.ExitButton);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
        this.Icon = (System.Drawing.Icon)resources.GetObject(StringDecoder.Decode("\u001BKWVL\u0011v\\PQ"));
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.Name = StringDecoder.Decode("SPXVQ");
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        this.Text = StringDecoder.Decode("SPXVQ\u0005");
        this.TopMost = true;
        this.ResumeLayout(false);
        this.PerformLayout();
    }

    internal Button ExitButton
    {
        get
        {
            return exitButton;
        }
        // The setter moves the Click handler from the old button to the new one, so reassigning
        // never leaves a duplicate subscription. Removing works with a freshly built delegate
        // because delegates compare equal by target and method.
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler handler = new EventHandler(ExitButton_Click);
            if (exitButton != null)
            {
                exitButton.Click -= handler;
            }
            exitButton = value;
            if (exitButton != null)
            {
                exitButton.Click += handler;
            }
        }
    }

    internal Button UnlockButton
    {
        get
        {
            return unlockButton;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler handler = new EventHandler(UnlockButton_Click);
            if (unlockButton != null)
            {
                unlockButton.Click -= handler;
            }
            unlockButton = value;
            if (unlockButton != null)
            {
                unlockButton.Click += handler;
            }
        }
    }

    internal Label PromptLabel
    {
        get
        {
            return promptLabel;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            promptLabel = value;
        }
    }

    internal TextBox PasswordBox
    {
        get
        {
            return passwordBox;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            passwordBox = value;
        }
    }

    private void ExitButton_Click(object sender, EventArgs e)
    {
        Application.Exit();
    }

    private void UnlockButton_Click(object sender, EventArgs e)
    {
        byte[] data;
        UTF8Encoding encoding = new UTF8Encoding();
        string hash;
        SHA512CryptoServiceProvider sha = new SHA512CryptoServiceProvider();
        // The text is hashed as UTF-8, so an empty box hashes the empty byte array rather than
        // failing.
        data = sha.ComputeHash(encoding.GetBytes(PasswordBox.Text));
        hash = Convert.ToBase64String(data);
        // A password stored by an earlier version as a bare SHA-512 digest is stored again, salted and stretched.
        if (Operators.CompareString(hash, LockerModule.Preferences.Password, false) == 0)
        {
            // The stored value is rewritten before the check below, so that check tests the new
            // form and the same click both upgrades and unlocks.
            LockerModule.Preferences.Password = LockerModule.HashPassword(PasswordBox.Text);
        }
        if (LockerModule.PasswordMatches(PasswordBox.Text))
        {
            AppForms.FormHolder.MainForm.Show();
            this.Close();
        }
        else if (Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("ZQ"), false) == 0)
        {
            Interaction.MsgBox(StringDecoder.Decode("hMPQX\u001FO^LLHPM[\u001E"), MsgBoxStyle.Information, null);
        }
        else if (Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("OK"), false) == 0)
        {
            Interaction.MsgBox(StringDecoder.Decode("\u001C\r\n\u001E"), MsgBoxStyle.Information, null);
        }
        else if (Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("YM"), false) == 0)
        {
            Interaction.MsgBox(StringDecoder.Decode("\u0017\r\n\u001E"), MsgBoxStyle.Information, null);
        }
        else if (Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("ZL"), false) == 0)
        {
            Interaction.MsgBox(StringDecoder.Decode("\u0018\r\n\u001E"), MsgBoxStyle.Information, null);
        }
        else if (Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("VK"), false) == 0)
        {
            Interaction.MsgBox(StringDecoder.Decode("o^LLHPM[\u001FZMM^K^\u001E"), MsgBoxStyle.Information, null);
        }
        else if (Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("XZM"), false) == 0)
        {
            Interaction.MsgBox(StringDecoder.Decode("y^SL\\WZL\u001Fo^LLHPMK\u001E"), MsgBoxStyle.Information, null);
        }
    }

    private void LockForm_Load(object sender, EventArgs e)
    {
        try
        {
            // Any exception is swallowed. If CheckForUpdates throws, the start form is left open
            // because the Close call is skipped.
            Updater.CheckForUpdates();
            AppForms.FormHolder.StartForm.Close();
        }
        catch (Exception)
        {
        }
    }

    private System.ComponentModel.IContainer components;
    private Button exitButton;
    private Button unlockButton;
    private Label promptLabel;
    private TextBox passwordBox;
}
