/*
 * First window of the program, set by AppHost as the application's main form, where the password
 * is created on first run. On any later start its Load also shows LockForm. Create accepts a
 * non-empty password typed the same twice and stores its salted hash. It then clears the first-run
 * flag, saves, and hands over to MainForm. Cancel exits the program, and Change language opens the
 * shared settings window.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

[DesignerGenerated]
public sealed class StartForm : Form
{
    public StartForm()
    {
        Load += StartForm_Load;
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
        PasswordBox = new System.Windows.Forms.TextBox();
        ConfirmBox = new System.Windows.Forms.TextBox();
        Button1 = new System.Windows.Forms.Button();
        Button2 = new System.Windows.Forms.Button();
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
        Label1.TabIndex = 5;
        Label1.Text = "Create password";
        //
        // Label2
        //
        Label2.AutoSize = true;
        Label2.ForeColor = System.Drawing.Color.WhiteSmoke;
        Label2.Location = new System.Drawing.Point(13, 40);
        Label2.Name = "Label2";
        Label2.TabIndex = 6;
        Label2.Text = "Password";
        //
        // PasswordBox
        //
        PasswordBox.Location = new System.Drawing.Point(12, 58);
        PasswordBox.MaxLength = 50;
        PasswordBox.Name = "PasswordBox";
        PasswordBox.PasswordChar = '*';
        PasswordBox.Size = new System.Drawing.Size(317, 20);
        PasswordBox.TabIndex = 0;
        //
        // Label3
        //
        Label3.AutoSize = true;
        Label3.ForeColor = System.Drawing.Color.WhiteSmoke;
        Label3.Location = new System.Drawing.Point(13, 84);
        Label3.Name = "Label3";
        Label3.TabIndex = 7;
        Label3.Text = "Confirm password";
        //
        // ConfirmBox
        //
        ConfirmBox.Location = new System.Drawing.Point(12, 102);
        ConfirmBox.MaxLength = 50;
        ConfirmBox.Name = "ConfirmBox";
        ConfirmBox.PasswordChar = '*';
        ConfirmBox.Size = new System.Drawing.Size(317, 20);
        ConfirmBox.TabIndex = 1;
        //
        // Button3
        //
        Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        Button3.ForeColor = System.Drawing.Color.WhiteSmoke;
        Button3.Location = new System.Drawing.Point(12, 132);
        Button3.Name = "Button3";
        Button3.Size = new System.Drawing.Size(150, 23);
        Button3.TabIndex = 4;
        Button3.Text = "Change language";
        //
        // Button1
        //
        Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        Button1.ForeColor = System.Drawing.Color.WhiteSmoke;
        Button1.Location = new System.Drawing.Point(174, 132);
        Button1.Name = "Button1";
        Button1.Size = new System.Drawing.Size(75, 23);
        Button1.TabIndex = 2;
        Button1.Text = "Create";
        //
        // Button2
        //
        Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        Button2.ForeColor = System.Drawing.Color.WhiteSmoke;
        Button2.Location = new System.Drawing.Point(255, 132);
        Button2.Name = "Button2";
        Button2.Size = new System.Drawing.Size(75, 23);
        Button2.TabIndex = 3;
        Button2.Text = "Cancel";
        //
        // StartForm
        //
        this.AcceptButton = Button1;
        this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.BackColor = System.Drawing.Color.FromArgb(41, 41, 41);
        this.ClientSize = new System.Drawing.Size(341, 165);
        this.Controls.Add(this.Button2);
        this.Controls.Add(this.Button1);
        this.Controls.Add(this.Button3);
        this.Controls.Add(this.ConfirmBox);
        this.Controls.Add(this.Label3);
        this.Controls.Add(this.PasswordBox);
        this.Controls.Add(this.Label2);
        this.Controls.Add(this.Label1);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
        this.Name = "StartForm";
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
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

    internal Button Button1
    {
        get
        {
            return button1;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler handler = new EventHandler(Button1_Click);
            if (button1 != null)
            {
                button1.Click -= handler;
            }
            button1 = value;
            if (button1 != null)
            {
                button1.Click += handler;
            }
        }
    }

    internal Button Button2
    {
        get
        {
            return button2;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler handler = new EventHandler(Button2_Click);
            if (button2 != null)
            {
                button2.Click -= handler;
            }
            button2 = value;
            if (button2 != null)
            {
                button2.Click += handler;
            }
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

    private void StartForm_Load(object sender, EventArgs e)
    {
        // first comes from the settings. Once Create has cleared and saved it, every later start
        // shows LockForm as well as this window.
        if (!LockerModule.Preferences.first)
        {
            AppForms.FormHolder.LockForm.Show();
        }
    }

    private void Button1_Click(object sender, EventArgs e)
    {
        // The length check rejects an empty password even when both boxes match; the comparison is
        // ordinal and case-sensitive.
        if (PasswordBox.Text.Length > 0 && Operators.CompareString(PasswordBox.Text, ConfirmBox.Text, false) == 0)
        {
            LockerModule.Preferences.Password = LockerModule.HashPassword(PasswordBox.Text);
            // The flag is cleared and saved together with the hash, so the next start never takes
            // the non-first-run path without a stored password.
            LockerModule.Preferences.first = false;
            LockerModule.Preferences.Save();
            // MainForm is shown before this window closes. AppHost ends the program once all forms
            // are closed, and this order keeps the count of open forms from reaching zero.
            AppForms.FormHolder.MainForm.Show();
            this.Close();
        }
        else
        {
            Interaction.MsgBox("The two passwords are empty or do not match.", MsgBoxStyle.Information, null);
        }
    }

    private void Button2_Click(object sender, EventArgs e)
    {
        // Exits the whole program, including a LockForm shown at load.
        Application.Exit();
    }

    private void Button3_Click(object sender, EventArgs e)
    {
        // Lets the language be chosen before any password exists. Closing that window reads
        // FormHolder.MainForm, which creates a MainForm that is not shown if none exists yet.
        AppForms.FormHolder.MainForm2.Show();
    }

    private System.ComponentModel.IContainer components;
    private Label label1;
    private Label label2;
    private Label label3;
    private TextBox passwordBox;
    private TextBox confirmBox;
    private Button button1;
    private Button button2;
    private Button button3;
}
