/*
 * Window that replaces the stored password. It checks the current password against the saved
 * salted hash and requires a non-empty new password typed the same in both boxes. It then stores a
 * fresh hash and saves the settings at once. Any failed check shows one message that does not say
 * which check failed.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

[DesignerGenerated]
public sealed class PasswordChangeForm : Form
{
    public PasswordChangeForm()
    {
        InitializeComponent();
    }

    [DebuggerNonUserCode]
    protected override void Dispose(bool disposing)
    {
        try
        {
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

    [DebuggerStepThrough]
    private void InitializeComponent()
    {
        Label1 = new System.Windows.Forms.Label();
        Label2 = new System.Windows.Forms.Label();
        Label3 = new System.Windows.Forms.Label();
        Label4 = new System.Windows.Forms.Label();
        CurrentBox = new System.Windows.Forms.TextBox();
        NewBox = new System.Windows.Forms.TextBox();
        ConfirmBox = new System.Windows.Forms.TextBox();
        Button3 = new System.Windows.Forms.Button();
        this.SuspendLayout();
        //
        // Label1
        //
        Label1.AutoSize = true;
        Label1.Font = new System.Drawing.Font(System.Drawing.FontFamily.GenericSansSerif, 12f);
        Label1.ForeColor = System.Drawing.Color.WhiteSmoke;
        Label1.Location = new System.Drawing.Point(13, 9);
        Label1.Name = "Label1";
        Label1.TabIndex = 4;
        Label1.Text = "Create new password";
        //
        // Label2
        //
        Label2.AutoSize = true;
        Label2.ForeColor = System.Drawing.Color.WhiteSmoke;
        Label2.Location = new System.Drawing.Point(13, 40);
        Label2.Name = "Label2";
        Label2.TabIndex = 5;
        Label2.Text = "Current password";
        //
        // CurrentBox
        //
        CurrentBox.Location = new System.Drawing.Point(12, 58);
        CurrentBox.MaxLength = 50;
        CurrentBox.Name = "CurrentBox";
        CurrentBox.PasswordChar = '*';
        CurrentBox.Size = new System.Drawing.Size(317, 20);
        CurrentBox.TabIndex = 0;
        //
        // Label3
        //
        Label3.AutoSize = true;
        Label3.ForeColor = System.Drawing.Color.WhiteSmoke;
        Label3.Location = new System.Drawing.Point(13, 84);
        Label3.Name = "Label3";
        Label3.TabIndex = 6;
        Label3.Text = "New password";
        //
        // NewBox
        //
        NewBox.Location = new System.Drawing.Point(12, 102);
        NewBox.MaxLength = 50;
        NewBox.Name = "NewBox";
        NewBox.PasswordChar = '*';
        NewBox.Size = new System.Drawing.Size(317, 20);
        NewBox.TabIndex = 1;
        //
        // Label4
        //
        Label4.AutoSize = true;
        Label4.ForeColor = System.Drawing.Color.WhiteSmoke;
        Label4.Location = new System.Drawing.Point(13, 128);
        Label4.Name = "Label4";
        Label4.TabIndex = 7;
        Label4.Text = "Confirm password";
        //
        // ConfirmBox
        //
        ConfirmBox.Location = new System.Drawing.Point(12, 146);
        ConfirmBox.MaxLength = 50;
        ConfirmBox.Name = "ConfirmBox";
        ConfirmBox.PasswordChar = '*';
        ConfirmBox.Size = new System.Drawing.Size(317, 20);
        ConfirmBox.TabIndex = 2;
        //
        // Button3
        //
        Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        Button3.ForeColor = System.Drawing.Color.WhiteSmoke;
        Button3.Location = new System.Drawing.Point(255, 176);
        Button3.Name = "Button3";
        Button3.Size = new System.Drawing.Size(75, 23);
        Button3.TabIndex = 3;
        Button3.Text = "Change";
        //
        // PasswordChangeForm
        //
        this.AcceptButton = Button3;
        this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.BackColor = System.Drawing.Color.FromArgb(41, 41, 41);
        this.ClientSize = new System.Drawing.Size(341, 209);
        this.Controls.Add(this.Button3);
        this.Controls.Add(this.ConfirmBox);
        this.Controls.Add(this.Label4);
        this.Controls.Add(this.NewBox);
        this.Controls.Add(this.Label3);
        this.Controls.Add(this.CurrentBox);
        this.Controls.Add(this.Label2);
        this.Controls.Add(this.Label1);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
        this.Name = "PasswordChangeForm";
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        this.TopMost = true;
        this.ResumeLayout(false);
        this.PerformLayout();
    }

    internal Label Label1
    {
        get
        {
            return label1;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            label1 = value;
        }
    }

    internal Label Label2
    {
        get
        {
            return label2;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            label2 = value;
        }
    }

    internal Label Label3
    {
        get
        {
            return label3;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            label3 = value;
        }
    }

    internal Label Label4
    {
        get
        {
            return label4;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            label4 = value;
        }
    }

    internal TextBox CurrentBox
    {
        get
        {
            return currentBox;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            currentBox = value;
        }
    }

    internal TextBox NewBox
    {
        get
        {
            return newBox;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            newBox = value;
        }
    }

    internal TextBox ConfirmBox
    {
        get
        {
            return confirmBox;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            confirmBox = value;
        }
    }

    internal Button Button3
    {
        get
        {
            return button3;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler handler = new EventHandler(Button3_Click);
            if (button3 != null)
            {
                button3.Click -= handler;
            }
            button3 = value;
            if (button3 != null)
            {
                button3.Click += handler;
            }
        }
    }

    private void Button3_Click(object sender, EventArgs e)
    {
        // && short-circuits left to right, so the 210000-iteration key derivation in
        // PasswordMatches runs first, even when the new boxes are empty. If the stored Password is
        // not valid Base64, that call throws before any message appears. The text comparisons are
        // ordinal and case-sensitive.
        if (LockerModule.PasswordMatches(CurrentBox.Text)
            && NewBox.Text.Length > 0 && Operators.CompareString(NewBox.Text, ConfirmBox.Text, false) == 0)
        {
            // HashPassword draws a new 16-byte salt on each change, so the stored text differs
            // even for an unchanged password. The 16 salt bytes plus 64 key bytes make 80, which
            // Base64 writes as 108 characters.
            LockerModule.Preferences.Password = LockerModule.HashPassword(NewBox.Text);
            // Saved immediately rather than left to the save on exit, so the new hash is on disk
            // before the window closes.
            LockerModule.Preferences.Save();
            this.Close();
        }
        else
        {
            Interaction.MsgBox("The current password is wrong, or the new one is empty or not typed twice alike.", MsgBoxStyle.Information, null);
        }
    }

    private System.ComponentModel.IContainer components;
    private Label label1;
    private Label label2;
    private Label label3;
    private Label label4;
    private TextBox currentBox;
    private TextBox newBox;
    private TextBox confirmBox;
    private Button button3;
}
