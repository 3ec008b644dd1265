/*
 * Main window that lists locked paths and locks or unlocks files and folders through their
 * attributes. Dropped paths get ReadOnly, plus Hidden when HideOnStart is set, and go into both
 * the list box and Preferences.locked, which Load reads back on the next start. Unlocking clears
 * both attributes and removes the path from both lists. Mouse movement restarts a one-minute
 * IdleTimer when LockOnIdle is on. Its tick closes the window, and the FormClosed handler then
 * ends the whole program.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

[DesignerGenerated]
public sealed class MainForm : Form
{
    public MainForm()
    {
        Load += MainForm_Load;
        FormClosed += MainForm_FormClosed;
        // Only mouse movement over the form's own surface and over the list box counts as
        // activity; the buttons, labels and keyboard do not restart the countdown.
        MouseMove += Activity;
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
        components = new System.ComponentModel.Container();
        LockedListBox = new System.Windows.Forms.ListBox();
        Label1 = new System.Windows.Forms.Label();
        Button2 = new System.Windows.Forms.Button();
        Button3 = new System.Windows.Forms.Button();
        Button5 = new System.Windows.Forms.Button();
        StateLabel = new System.Windows.Forms.Label();
        IdleTimer = new System.Windows.Forms.Timer(components);
        this.SuspendLayout();
        //
        // LockedListBox
        //
        LockedListBox.AllowDrop = true;
        LockedListBox.BackColor = System.Drawing.Color.FromArgb(52, 52, 52);
        LockedListBox.ForeColor = System.Drawing.Color.WhiteSmoke;
        LockedListBox.HorizontalScrollbar = true;
        LockedListBox.Location = new System.Drawing.Point(12, 12);
        LockedListBox.Name = "LockedListBox";
        LockedListBox.Size = new System.Drawing.Size(460, 212);
        LockedListBox.TabIndex = 0;
        //
        // Label1
        //
        Label1.BackColor = System.Drawing.Color.Transparent;
        Label1.ForeColor = System.Drawing.Color.WhiteSmoke;
        Label1.Location = new System.Drawing.Point(12, 230);
        Label1.Name = "Label1";
        Label1.Size = new System.Drawing.Size(460, 20);
        Label1.TabIndex = 1;
        Label1.Text = "Drag and drop the folder/file to the area above";
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        //
        // Button2
        //
        Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        Button2.ForeColor = System.Drawing.Color.WhiteSmoke;
        Button2.Location = new System.Drawing.Point(12, 256);
        Button2.Name = "Button2";
        Button2.Size = new System.Drawing.Size(220, 23);
        Button2.TabIndex = 2;
        Button2.Text = "Unlock selected item";
        //
        // Button3
        //
        Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        Button3.ForeColor = System.Drawing.Color.WhiteSmoke;
        Button3.Location = new System.Drawing.Point(238, 256);
        Button3.Name = "Button3";
        Button3.Size = new System.Drawing.Size(114, 23);
        Button3.TabIndex = 3;
        Button3.Text = "Settings";
        //
        // Button5
        //
        Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
        Button5.ForeColor = System.Drawing.Color.WhiteSmoke;
        Button5.Location = new System.Drawing.Point(358, 256);
        Button5.Name = "Button5";
        Button5.Size = new System.Drawing.Size(114, 23);
        Button5.TabIndex = 4;
        Button5.Text = "Support";
        //
        // StateLabel
        //
        StateLabel.AutoSize = true;
        StateLabel.ForeColor = System.Drawing.Color.Gray;
        StateLabel.Location = new System.Drawing.Point(12, 284);
        StateLabel.Name = "StateLabel";
        StateLabel.TabIndex = 5;
        //
        // IdleTimer
        //
        IdleTimer.Interval = 60000;
        //
        // MainForm
        //
        this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.BackColor = System.Drawing.Color.FromArgb(41, 41, 41);
        this.ClientSize = new System.Drawing.Size(484, 302);
        this.Controls.Add(this.StateLabel);
        this.Controls.Add(this.Button5);
        this.Controls.Add(this.Button3);
        this.Controls.Add(this.Button2);
        this.Controls.Add(this.Label1);
        this.Controls.Add(this.LockedListBox);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.MaximizeBox = false;
        this.Name = "MainForm";
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        this.Text = StringDecoder.Decode("kWZ\u001Fo^[SP\\T");
        this.ResumeLayout(false);
        this.PerformLayout();
    }

    /// <summary>
    /// Each setter takes the handlers off the old control and puts them on the new one. Removing a
    /// freshly made delegate works because delegates with the same target and method compare equal.
    /// </summary>
    internal ListBox LockedListBox
    {
        get
        {
            return lockedListBox;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            DragEventHandler enter = new DragEventHandler(LockedListBox_DragEnter);
            DragEventHandler drop = new DragEventHandler(LockedListBox_DragDrop);
            MouseEventHandler move = new MouseEventHandler(Activity);
            if (lockedListBox != null)
            {
                lockedListBox.DragEnter -= enter;
                lockedListBox.DragDrop -= drop;
                lockedListBox.MouseMove -= move;
            }
            lockedListBox = value;
            if (lockedListBox != null)
            {
                lockedListBox.DragEnter += enter;
                lockedListBox.DragDrop += drop;
                lockedListBox.MouseMove += move;
            }
        }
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

    internal Button Button5
    {
        get
        {
            return button5;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            button5 = value;
        }
    }

    internal Label StateLabel
    {
        get
        {
            return stateLabel;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            stateLabel = value;
        }
    }

    internal Timer IdleTimer
    {
        get
        {
            return idleTimer;
        }
        [MethodImpl(MethodImplOptions.Synchronized)]
        set
        {
            EventHandler handler = new EventHandler(IdleTimer_Tick);
            if (idleTimer != null)
            {
                idleTimer.Tick -= handler;
            }
            idleTimer = value;
            if (idleTimer != null)
            {
                idleTimer.Tick += handler;
            }
        }
    }

    private void MainForm_Load(object sender, EventArgs e)
    {
        foreach (string path in LockerModule.Preferences.locked)
        {
            LockedListBox.Items.Add(path);
        }
        // Starts the countdown as soon as the window loads, so a window that is never touched
        // still closes after the interval while LockOnIdle is on.
        Activity(sender, e);
    }

    private void MainForm_FormClosed(object sender, FormClosedEventArgs e)
    {
        // Closing this window, by hand or by the idle timer, exits the whole application, other
        // open windows included. It does not wait for AppHost's rule that the program ends after
        // all forms close.
        Application.Exit();
    }

    private void LockedListBox_DragEnter(object sender, DragEventArgs e)
    {
        // Only file drops get the Copy effect. Anything else keeps the default None, so DragDrop
        // does not fire for it.
        if (e.Data.GetDataPresent(DataFormats.FileDrop))
        {
            e.Effect = DragDropEffects.Copy;
        }
    }

    private void LockedListBox_DragDrop(object sender, DragEventArgs e)
    {
        foreach (string path in (string[])e.Data.GetData(DataFormats.FileDrop))
        {
            // ReadOnly is OR-ed into the existing attributes so other flags survive. Hidden is
            // added only while HideOnStart is set, so that setting affects later drops, not paths
            // already listed.
            FileAttributes attributes = File.GetAttributes(path) | FileAttributes.ReadOnly;
            if (LockerModule.Preferences.HideOnStart)
            {
                attributes |= FileAttributes.Hidden;
            }
            File.SetAttributes(path, attributes);
            // A path dropped twice is added twice to both lists. An exception from GetAttributes
            // or SetAttributes ends the loop, and earlier paths of the same drop stay added.
            LockedListBox.Items.Add(path);
            LockerModule.Preferences.locked.Add(path);
        }
    }

    private void Button2_Click(object sender, EventArgs e)
    {
        string path = (string)LockedListBox.SelectedItem;
        if (path != null)
        {
            // Clears both ReadOnly and Hidden, whether or not this program set Hidden; the AND
            // with the complement keeps every other attribute bit.
            File.SetAttributes(path, File.GetAttributes(path) & ~(FileAttributes.ReadOnly | FileAttributes.Hidden));
            // Remove drops the first equal entry, so for a duplicated path one copy stays in each
            // list.
            LockedListBox.Items.Remove(path);
            LockerModule.Preferences.locked.Remove(path);
        }
    }

    private void Button3_Click(object sender, EventArgs e)
    {
        AppForms.FormHolder.MainForm2.Show();
    }

    /// <summary>Any use of the window starts the idle spell over, while "Close program when idle" is on.</summary>
    private void Activity(object sender, EventArgs e)
    {
        IdleTimer.Stop();
        if (LockerModule.Preferences.LockOnIdle)
        {
            IdleTimer.Start();
        }
    }

    private void IdleTimer_Tick(object sender, EventArgs e)
    {
        IdleTimer.Stop();
        // With the 60000 ms interval this fires one minute after the last activity; Close then
        // raises FormClosed, which exits the program.
        Close();
    }

    private System.ComponentModel.IContainer components;
    private ListBox lockedListBox;
    private Label label1;
    private Button button2;
    private Button button3;
    private Button button5;
    private Label stateLabel;
    private Timer idleTimer;
}
