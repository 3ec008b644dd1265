/*
 * Borderless, always-on-top settings window. On Load it copies HideOnStart, LockOnIdle and
 * Language from Preferences into its controls, and it writes changes straight back, calling
 * Updater.UpdateTexts after a language change. A custom title bar panel moves the window by
 * tracking the cursor. Closing the window also resets MainForm's state label and stops its idle
 * timer. Further buttons open the shared PasswordChangeForm and compare the running version with
 * text downloaded from a fixed address. Nothing here calls Preferences.Save; the values are
 * written by AppHost's save on exit.
 */
namespace The_Padlock {
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    
    [DesignerGenerated()]
    public sealed class MainForm2 : System.Windows.Forms.Form {
        
        private IContainer components;
                
        /// <summary>
        /// AccessedThroughProperty ties each backing field to its property, whose setter moves the
        /// event handlers when a control is assigned.
        /// </summary>
        [AccessedThroughProperty("LanguageComboBox")]
        private System.Windows.Forms.ComboBox _LanguageComboBox;
        
        [AccessedThroughProperty("HideCheckBox")]
        private System.Windows.Forms.CheckBox _HideCheckBox;
        
        [AccessedThroughProperty("LanguageLabel")]
        private System.Windows.Forms.Label _LanguageLabel;
        
        [AccessedThroughProperty("UpdateButton")]
        private System.Windows.Forms.Button _UpdateButton;
        
        [AccessedThroughProperty("IdleCheckBox")]
        private System.Windows.Forms.CheckBox _IdleCheckBox;
        
        [AccessedThroughProperty("TitleBarPanel")]
        private System.Windows.Forms.Panel _TitleBarPanel;
        
        [AccessedThroughProperty("LogoPictureBox")]
        private System.Windows.Forms.PictureBox _LogoPictureBox;
        
        [AccessedThroughProperty("CloseButton")]
        private System.Windows.Forms.Button _CloseButton;

        [AccessedThroughProperty("AppTitleLabel")]
        private System.Windows.Forms.Label _AppTitleLabel;
        
        [AccessedThroughProperty("ChangePasswordButton")]
        private System.Windows.Forms.Button _ChangePasswordButton;
        
        /// <summary>
        /// True between a mouse press and its release on TitleBarPanel; while it is true, MouseMove
        /// repositions the window.
        /// </summary>
        private bool _dragging;

        /// <summary>
        /// Cursor position minus the window's Left (and, in the next field, Top), both in screen
        /// coordinates. Taken at mouse press and held fixed during the drag.
        /// </summary>
        private int _offsetX;

        private int _offsetY;

        /// <summary>
        /// The closing and load handlers are attached before InitializeComponent. That method
        /// assigns the controls through their properties and so wires their events.
        /// </summary>
        public MainForm2() {
            base.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.MainForm2_FormClosing);
            base.Load += new System.EventHandler(this.MainForm2_Load);
            this.InitializeComponent();
        }

		[DebuggerNonUserCode()]
        protected override void Dispose(bool disposing) {
            try {
                if ((disposing && (this.components != null))) {
                    this.components.Dispose();
                }
            }
            finally {
                base.Dispose(disposing);
            }
        }

        /// <summary>
        /// Control names, captions and font families come from StringDecoder.Decode at run time.
        /// The logo image and window icon come from the form's resources through
        /// ComponentResourceManager.
        /// </summary>
        [DebuggerStepThrough()]
        private void InitializeComponent() {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainForm2));
            this.IdleCheckBox = new System.Windows.Forms.CheckBox();
            this.UpdateButton = new System.Windows.Forms.Button();
            this.LanguageLabel = new System.Windows.Forms.Label();
            this.HideCheckBox = new System.Windows.Forms.CheckBox();
            this.LanguageComboBox = new System.Windows.Forms.ComboBox();
            this.TitleBarPanel = new System.Windows.Forms.Panel();
            this.LogoPictureBox = new System.Windows.Forms.PictureBox();
            this.CloseButton = new System.Windows.Forms.Button();
            this.AppTitleLabel = new System.Windows.Forms.Label();
            this.ChangePasswordButton = new System.Windows.Forms.Button();
            this.TitleBarPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LogoPictureBox)).BeginInit();
            this.SuspendLayout();
            // 
            // IdleCheckBox
            // 
            this.IdleCheckBox.AutoSize = true;
            this.IdleCheckBox.BackColor = System.Drawing.Color.Transparent;
            this.IdleCheckBox.Font = new System.Drawing.Font(StringDecoder.Decode("rV\\MPLPYK\u001Fl^QL\u001FlZMVY"), 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.IdleCheckBox.ForeColor = System.Drawing.Color.WhiteSmoke;
            this.IdleCheckBox.Location = new System.Drawing.Point(12, 162);
            this.IdleCheckBox.Name = StringDecoder.Decode("|WZ\\T}PG\r");
            this.IdleCheckBox.Size = new System.Drawing.Size(240, 28);
            this.IdleCheckBox.TabIndex = 8;
            this.IdleCheckBox.Text = StringDecoder.Decode("|SPLZ\u001FOMPXM^R\u001FHWZQ\u001FV[SZ");
            this.IdleCheckBox.UseVisualStyleBackColor = false;
            // 
            // UpdateButton
            // 
            this.UpdateButton.BackColor = System.Drawing.Color.Transparent;
            this.UpdateButton.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke;
            this.UpdateButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black;
            this.UpdateButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray;
            this.UpdateButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.UpdateButton.ForeColor = System.Drawing.Color.WhiteSmoke;
            this.UpdateButton.Location = new System.Drawing.Point(12, 242);
            this.UpdateButton.Name = StringDecoder.Decode("}JKKPQ\u000E");
            this.UpdateButton.Size = new System.Drawing.Size(268, 23);
            this.UpdateButton.TabIndex = 7;
            this.UpdateButton.Text = StringDecoder.Decode("|WZ\\T\u001FYPM\u001FjO[^KZL");
            this.UpdateButton.UseVisualStyleBackColor = false;
            // 
            // LanguageLabel
            // 
            this.LanguageLabel.AutoSize = true;
            this.LanguageLabel.BackColor = System.Drawing.Color.Transparent;
            this.LanguageLabel.Font = new System.Drawing.Font(StringDecoder.Decode("rV\\MPLPYK\u001Fl^QL\u001FlZMVY"), 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.LanguageLabel.ForeColor = System.Drawing.Color.WhiteSmoke;
            this.LanguageLabel.Location = new System.Drawing.Point(95, 55);
            this.LanguageLabel.Name = StringDecoder.Decode("s^]ZS\n");
            this.LanguageLabel.Size = new System.Drawing.Size(95, 24);
            this.LanguageLabel.TabIndex = 6;
            this.LanguageLabel.Text = StringDecoder.Decode("s^QXJ^XZ");
            // 
            // HideCheckBox
            // 
            this.HideCheckBox.AutoSize = true;
            this.HideCheckBox.BackColor = System.Drawing.Color.Transparent;
            this.HideCheckBox.Font = new System.Drawing.Font(StringDecoder.Decode("rV\\MPLPYK\u001Fl^QL\u001FlZMVY"), 14.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.HideCheckBox.ForeColor = System.Drawing.Color.WhiteSmoke;
            this.HideCheckBox.Location = new System.Drawing.Point(12, 128);
            this.HideCheckBox.Name = StringDecoder.Decode("|WZ\\T}PG\u000E");
            this.HideCheckBox.Size = new System.Drawing.Size(167, 28);
            this.HideCheckBox.TabIndex = 5;
            this.HideCheckBox.Text = StringDecoder.Decode("wV[Z\u001FYVSZL\u0010YPS[ZML");
            this.HideCheckBox.UseVisualStyleBackColor = false;
            // 
            // LanguageComboBox
            // 
            this.LanguageComboBox.FormattingEnabled = true;
            this.LanguageComboBox.Items.AddRange(new object[] {
            StringDecoder.Decode(""),
            StringDecoder.Decode("oPMKJXJü\u0095L"),
            StringDecoder.Decode(""),
            StringDecoder.Decode("zLO^ü\u008EPS"),
            StringDecoder.Decode("vK^SV^QP"),
            StringDecoder.Decode("{ZJKL\\W")});
            this.LanguageComboBox.Location = new System.Drawing.Point(12, 82);
            this.LanguageComboBox.Name = StringDecoder.Decode("|PR]P}PG\u000E");
            this.LanguageComboBox.Size = new System.Drawing.Size(268, 21);
            this.LanguageComboBox.TabIndex = 1;
            // 
            // TitleBarPanel
            // 
            this.TitleBarPanel.BackColor = System.Drawing.Color.FromArgb(52, 52, 52);
            this.TitleBarPanel.Controls.Add(this.LogoPictureBox);
            this.TitleBarPanel.Controls.Add(this.CloseButton);
            this.TitleBarPanel.Controls.Add(this.AppTitleLabel);
            this.TitleBarPanel.Dock = System.Windows.Forms.DockStyle.Top;
            this.TitleBarPanel.Location = new System.Drawing.Point(0, 0);
            this.TitleBarPanel.Name = StringDecoder.Decode("yPMRrZQJ");
            this.TitleBarPanel.Size = new System.Drawing.Size(292, 52);
            this.TitleBarPanel.TabIndex = 31;
            // 
            // LogoPictureBox
            // 
            this.LogoPictureBox.Image = ((System.Drawing.Image)(resources.GetObject(StringDecoder.Decode("oV\\KJMZ}PG\r\u0011vR^XZ"))));
            this.LogoPictureBox.Location = new System.Drawing.Point(12, 6);
            this.LogoPictureBox.Name = StringDecoder.Decode("oV\\KJMZ}PG\r");
            this.LogoPictureBox.Size = new System.Drawing.Size(37, 36);
            this.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.LogoPictureBox.TabIndex = 6;
            this.LogoPictureBox.TabStop = false;
            // 
            // CloseButton
            // 
            this.CloseButton.FlatAppearance.BorderSize = 0;
            this.CloseButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Lime;
            this.CloseButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray;
            this.CloseButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.CloseButton.Font = new System.Drawing.Font(StringDecoder.Decode("hZ][VQXL"), 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(2)));
            this.CloseButton.ForeColor = System.Drawing.Color.WhiteSmoke;
            this.CloseButton.Location = new System.Drawing.Point(246, 6);
            this.CloseButton.Name = StringDecoder.Decode("}JKKPQ\u000B");
            this.CloseButton.Size = new System.Drawing.Size(43, 36);
            this.CloseButton.TabIndex = 73;
            this.CloseButton.Text = StringDecoder.Decode("M");
            this.CloseButton.UseVisualStyleBackColor = true;
            // 
            // AppTitleLabel
            // 
            this.AppTitleLabel.AutoSize = true;
            this.AppTitleLabel.Font = new System.Drawing.Font(StringDecoder.Decode("~MV^S"), 14.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.AppTitleLabel.ForeColor = System.Drawing.Color.WhiteSmoke;
            this.AppTitleLabel.Location = new System.Drawing.Point(57, 15);
            this.AppTitleLabel.Name = StringDecoder.Decode("~OOkVKSZ");
            this.AppTitleLabel.Size = new System.Drawing.Size(126, 22);
            this.AppTitleLabel.TabIndex = 2;
            this.AppTitleLabel.Text = StringDecoder.Decode("kWZ\u001Fo^[SP\\T");
            // 
            // ChangePasswordButton
            // 
            this.ChangePasswordButton.BackColor = System.Drawing.Color.Transparent;
            this.ChangePasswordButton.FlatAppearance.BorderColor = System.Drawing.Color.WhiteSmoke;
            this.ChangePasswordButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black;
            this.ChangePasswordButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Gray;
            this.ChangePasswordButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.ChangePasswordButton.ForeColor = System.Drawing.Color.WhiteSmoke;
            this.ChangePasswordButton.Location = new System.Drawing.Point(12, 213);
            this.ChangePasswordButton.Name = StringDecoder.Decode("}JKKPQ\r");
            this.ChangePasswordButton.Size = new System.Drawing.Size(268, 23);
            this.ChangePasswordButton.TabIndex = 32;
            this.ChangePasswordButton.Text = StringDecoder.Decode("|W^QXZ\u001Fo^LLHPM[");
            this.ChangePasswordButton.UseVisualStyleBackColor = false;
            // 
            // MainForm2
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(41, 41, 41);
            this.ClientSize = new System.Drawing.Size(292, 280);
            this.Controls.Add(this.ChangePasswordButton);
            this.Controls.Add(this.LanguageLabel);
            this.Controls.Add(this.IdleCheckBox);
            this.Controls.Add(this.LanguageComboBox);
            this.Controls.Add(this.UpdateButton);
            this.Controls.Add(this.TitleBarPanel);
            this.Controls.Add(this.HideCheckBox);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject(StringDecoder.Decode("\u001BKWVL\u0011v\\PQ"))));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = StringDecoder.Decode("");
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = StringDecoder.Decode("");
            this.TopMost = true;
            this.TitleBarPanel.ResumeLayout(false);
            this.TitleBarPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.LogoPictureBox)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        
        internal System.Windows.Forms.ComboBox LanguageComboBox {
            get {
                return this._LanguageComboBox;
            }
            // Synchronized locks on this form instance for the whole setter, so two assignments
            // cannot interleave their unhook and hook steps.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                System.EventHandler handler = new System.EventHandler(this.LanguageComboBox_SelectedIndexChanged);
                if ((this._LanguageComboBox != null)) {
                    this._LanguageComboBox.SelectedIndexChanged -= handler;
                }
                this._LanguageComboBox = value;
                if ((this._LanguageComboBox != null)) {
                    this._LanguageComboBox.SelectedIndexChanged += handler;
                }
            }
        }

        internal System.Windows.Forms.CheckBox HideCheckBox {
            get {
                return this._HideCheckBox;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                System.EventHandler handler = new System.EventHandler(this.HideCheckBox_CheckedChanged);
                if ((this._HideCheckBox != null)) {
                    this._HideCheckBox.CheckedChanged -= handler;
                }
                this._HideCheckBox = value;
                if ((this._HideCheckBox != null)) {
                    this._HideCheckBox.CheckedChanged += handler;
                }
            }
        }

        internal System.Windows.Forms.Label LanguageLabel {
            get {
                return this._LanguageLabel;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                this._LanguageLabel = value;
            }
        }
        
        internal System.Windows.Forms.Button UpdateButton {
            get {
                return this._UpdateButton;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                System.EventHandler handler = new System.EventHandler(this.UpdateButton_Click);
                if ((this._UpdateButton != null)) {
                    this._UpdateButton.Click -= handler;
                }
                this._UpdateButton = value;
                if ((this._UpdateButton != null)) {
                    this._UpdateButton.Click += handler;
                }
            }
        }

        internal System.Windows.Forms.CheckBox IdleCheckBox {
            get {
                return this._IdleCheckBox;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                System.EventHandler handler = new System.EventHandler(this.IdleCheckBox_CheckedChanged);
                if ((this._IdleCheckBox != null)) {
                    this._IdleCheckBox.CheckedChanged -= handler;
                }
                this._IdleCheckBox = value;
                if ((this._IdleCheckBox != null)) {
                    this._IdleCheckBox.CheckedChanged += handler;
                }
            }
        }
        
        /// <summary>
        /// MouseDown, MouseMove and MouseUp on the panel stand in for the absent system title bar
        /// when moving the window. Presses on the logo, title label or close button go to those
        /// child controls instead.
        /// </summary>
        internal System.Windows.Forms.Panel TitleBarPanel {
            get {
                return this._TitleBarPanel;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                System.Windows.Forms.MouseEventHandler mouseDownHandler = new System.Windows.Forms.MouseEventHandler(this.TitleBarPanel_MouseDown);
                System.Windows.Forms.MouseEventHandler mouseUpHandler = new System.Windows.Forms.MouseEventHandler(this.TitleBarPanel_MouseUp);
                System.Windows.Forms.MouseEventHandler mouseMoveHandler = new System.Windows.Forms.MouseEventHandler(this.TitleBarPanel_MouseMove);
                if ((this._TitleBarPanel != null)) {
                    this._TitleBarPanel.MouseDown -= mouseDownHandler;
                    this._TitleBarPanel.MouseUp -= mouseUpHandler;
                    this._TitleBarPanel.MouseMove -= mouseMoveHandler;
                }
                this._TitleBarPanel = value;
                if ((this._TitleBarPanel != null)) {
                    this._TitleBarPanel.MouseDown += mouseDownHandler;
                    this._TitleBarPanel.MouseUp += mouseUpHandler;
                    this._TitleBarPanel.MouseMove += mouseMoveHandler;
                }
            }
        }
        
        internal System.Windows.Forms.PictureBox LogoPictureBox {
            get {
                return this._LogoPictureBox;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                this._LogoPictureBox = value;
            }
        }
        
        internal System.Windows.Forms.Button CloseButton {
            get {
                return this._CloseButton;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                System.EventHandler handler = new System.EventHandler(this.CloseButton_Click);
                if ((this._CloseButton != null)) {
                    this._CloseButton.Click -= handler;
                }
                this._CloseButton = value;
                if ((this._CloseButton != null)) {
                    this._CloseButton.Click += handler;
                }
            }
        }
        
        internal System.Windows.Forms.Label AppTitleLabel {
            get {
                return this._AppTitleLabel;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                this._AppTitleLabel = value;
            }
        }
        
        internal System.Windows.Forms.Button ChangePasswordButton {
            get {
                return this._ChangePasswordButton;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                System.EventHandler handler = new System.EventHandler(this.ChangePasswordButton_Click);
                if ((this._ChangePasswordButton != null)) {
                    this._ChangePasswordButton.Click -= handler;
                }
                this._ChangePasswordButton = value;
                if ((this._ChangePasswordButton != null)) {
                    this._ChangePasswordButton.Click += handler;
                }
            }
        }

        /// <summary>
        /// Example: window Left 300, Top 200 and cursor at (340, 215) give offsets 40 and 15. When
        /// the cursor reaches (400, 260), MouseMove sets Left 360 and Top 245, keeping the grab
        /// point under the cursor.
        /// </summary>
        private void TitleBarPanel_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e) {
            this._dragging = true;
            this._offsetX = (System.Windows.Forms.Cursor.Position.X - this.Left);
            this._offsetY = (System.Windows.Forms.Cursor.Position.Y - this.Top);
        }

        private void TitleBarPanel_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e) {
            if (this._dragging) {
                // Cursor.Position is read afresh instead of using e, whose coordinates are
                // relative to the panel and shift as the window moves.
                this.Top = (System.Windows.Forms.Cursor.Position.Y - this._offsetY);
                this.Left = (System.Windows.Forms.Cursor.Position.X - this._offsetX);
            }
        }

        private void TitleBarPanel_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e) {
            // Without this reset, plain mouse movement over the panel after a release would keep
            // moving the window.
            this._dragging = false;
        }

        private void MainForm2_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e) {
            // Reading FormHolder.MainForm creates a new MainForm, not shown, when none exists or
            // the last one was closed, as when this window was opened from StartForm.
            AppForms.FormHolder.MainForm.StateLabel.Text = StringDecoder.Decode("\u000E");
            // The idle countdown stays off after this window closes until MainForm's Activity runs
            // again on the next mouse movement over that window or its list.
            AppForms.FormHolder.MainForm.IdleTimer.Stop();
        }

        private void MainForm2_Load(object sender, System.EventArgs e) {
            // Setting Checked to true raises CheckedChanged, whose handler writes the same value
            // back into Preferences, so loading changes nothing there.
            if (LockerModule.Preferences.HideOnStart) {
                this.HideCheckBox.Checked = true;
            }
            else {
                if ((LockerModule.Preferences.HideOnStart == false)) {
                    this.HideCheckBox.Checked = false;
                }
            }
            if (LockerModule.Preferences.LockOnIdle) {
                this.IdleCheckBox.Checked = true;
            }
            else {
                if ((LockerModule.Preferences.LockOnIdle == false)) {
                    this.IdleCheckBox.Checked = false;
                }
            }
            // Maps the saved language code to one of the combo box captions by ordinal comparison.
            // A code matching none of the six branches leaves the box text unchanged.
            if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("ZQ"), false) == 0)) {
                this.LanguageComboBox.Text = StringDecoder.Decode("");
            }
            else {
                if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("OK"), false) == 0)) {
                    this.LanguageComboBox.Text = StringDecoder.Decode("oPMKJXJü\u0095L");
                }
                else {
                    if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("YM"), false) == 0)) {
                        this.LanguageComboBox.Text = StringDecoder.Decode("");
                    }
                    else {
                        if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("ZL"), false) == 0)) {
                            this.LanguageComboBox.Text = StringDecoder.Decode("zLO^ü\u008EPS");
                        }
                        else {
                            if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("VK"), false) == 0)) {
                                this.LanguageComboBox.Text = StringDecoder.Decode("vK^SV^QP");
                            }
                            else {
                                if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("XZM"), false) == 0)) {
                                    this.LanguageComboBox.Text = StringDecoder.Decode("{ZJKL\\W");
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Turns the chosen caption back into a language code, stores it in Preferences.Language
        /// and refreshes captions through Updater.UpdateTexts. Text matching no branch changes
        /// neither. The code stays in memory until AppHost's save on exit writes it out.
        /// </summary>
        private void LanguageComboBox_SelectedIndexChanged(object sender, System.EventArgs e) {
            if ((Operators.CompareString(this.LanguageComboBox.Text, StringDecoder.Decode(""), false) == 0)) {
                LockerModule.Preferences.Language = StringDecoder.Decode("YM");
                Updater.UpdateTexts();
            }
            else {
                if ((Operators.CompareString(this.LanguageComboBox.Text, StringDecoder.Decode("zLO^ü\u008EPS"), false) == 0)) {
                    LockerModule.Preferences.Language = StringDecoder.Decode("ZL");
                    Updater.UpdateTexts();
                }
                else {
                    if ((Operators.CompareString(this.LanguageComboBox.Text, StringDecoder.Decode(""), false) == 0)) {
                        LockerModule.Preferences.Language = StringDecoder.Decode("ZQ");
                        Updater.UpdateTexts();
                    }
                    else {
                        if ((Operators.CompareString(this.LanguageComboBox.Text, StringDecoder.Decode(""), false) == 0)) {
                            LockerModule.Preferences.Language = StringDecoder.Decode("YM");
                            Updater.UpdateTexts();
                        }
                        else {
                            if ((Operators.CompareString(this.LanguageComboBox.Text, StringDecoder.Decode("oPMKJXJü\u0095L"), false) == 0)) {
                                LockerModule.Preferences.Language = StringDecoder.Decode("OK");
                                Updater.UpdateTexts();
                            }
                            else {
                                if ((Operators.CompareString(this.LanguageComboBox.Text, StringDecoder.Decode("vK^SV^QP"), false) == 0)) {
                                    LockerModule.Preferences.Language = StringDecoder.Decode("VK");
                                    Updater.UpdateTexts();
                                }
                                else {
                                    if ((Operators.CompareString(this.LanguageComboBox.Text, StringDecoder.Decode("{ZJKL\\W"), false) == 0)) {
                                        LockerModule.Preferences.Language = StringDecoder.Decode("XZM");
                                        Updater.UpdateTexts();
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// MainForm reads HideOnStart only when paths are dropped. The change therefore affects
        /// later locks and leaves already listed paths as they are.
        /// </summary>
        private void HideCheckBox_CheckedChanged(object sender, System.EventArgs e) {
            if (this.HideCheckBox.Checked) {
                LockerModule.Preferences.HideOnStart = true;
            }
            else {
                if ((this.HideCheckBox.Checked == false)) {
                    LockerModule.Preferences.HideOnStart = false;
                }
            }
        }
        
        /// <summary>
        /// version stays null when the download throws; the catch then reports the error and no
        /// comparison happens.
        /// </summary>
        private void UpdateButton_Click(object sender, System.EventArgs e) {
            string version = null;
            try {
                // DownloadString blocks, so the window does not respond until it returns or
                // throws. The using block disposes the WebClient either way.
                using (System.Net.WebClient checker = new System.Net.WebClient()) {
                    version = checker.DownloadString(StringDecoder.Decode("WKKO\u0005\u0010\u0010HHH\u0011RFLZ\\JMVKFHVQ\u0011\\PR\u0010[PHQSP^[\u0010SP\\TI\u0011KGK"));
                }
                // Only an exact, case-sensitive match with Application.ProductVersion counts as
                // current. Any other downloaded text, even with extra whitespace, takes the
                // newer-version branch.
                if ((Operators.CompareString(System.Windows.Forms.Application.ProductVersion, version, false) == 0)) {
                    // The up-to-date message is chosen by the saved language code; a code matching
                    // no branch shows no message at all.
                    if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("ZQ"), false) == 0)) {
                        Interaction.MsgBox(StringDecoder.Decode("fPJ\u001FW^IZ\u001FKWZ\u001FS^KZLK\u001FIZMLVPQ\u001E"), MsgBoxStyle.Information, null);
                    }
                    else {
                        if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("OK"), false) == 0)) {
                            Interaction.MsgBox(StringDecoder.Decode(""), MsgBoxStyle.Information, null);
                        }
                        else {
                            if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("YM"), false) == 0)) {
                                Interaction.MsgBox(StringDecoder.Decode(""), MsgBoxStyle.Information, null);
                            }
                            else {
                                if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("ZL"), false) == 0)) {
                                    Interaction.MsgBox(StringDecoder.Decode(""), MsgBoxStyle.Information, null);
                                }
                                else {
                                    if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("VK"), false) == 0)) {
                                        Interaction.MsgBox(StringDecoder.Decode(""), MsgBoxStyle.Information, null);
                                    }
                                    else {
                                        if ((Operators.CompareString(LockerModule.Preferences.Language, StringDecoder.Decode("XZM"), false) == 0)) {
                                            Interaction.MsgBox(StringDecoder.Decode(""), MsgBoxStyle.Information, null);
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
                else {
                    // A mismatch shows the update notice and then passes the address returned by
                    // StringDecoder.Decode to Process.Start, which hands it to the shell.
                    Interaction.MsgBox(StringDecoder.Decode("kWZMZ\u001FVL\u001F^\u001FQZH\u001FIZMLVPQ\u001E\u001F{P\u001FQPK\u001FYPMXZK\u001FKP\u001FJQSP\\T\u001F^SS\u001FYVSZL\u001F^Q[\u001FSP\\T\u001F^X^VQ\u001FHVKW\u001FKWZ\u001FQZH\u001FIZMLVPQ\u001E"), MsgBoxStyle.Information, null);
                    System.Diagnostics.Process.Start(StringDecoder.Decode("WKKO\u0005\u0010\u0010RFLZ\\JMVKFHVQ\u0011\\PR\u0010KWZ\u0012O^[SP\\T\u0011WKRS"));
                }
            }
            catch (System.Exception ex) {
                // Network failures, bad addresses and process-start failures all land here and are
                // shown as a critical message; no setting changes.
                Interaction.MsgBox(ex.Message, MsgBoxStyle.Critical, null);
            }
        }

        private void IdleCheckBox_CheckedChanged(object sender, System.EventArgs e) {
            // Turning the option on only sets LockOnIdle; the countdown starts at MainForm's next
            // Activity call.
            if (this.IdleCheckBox.Checked) {
                LockerModule.Preferences.LockOnIdle = true;
            }
            else {
                if ((this.IdleCheckBox.Checked == false)) {
                    LockerModule.Preferences.LockOnIdle = false;
                    // Turning it off stops MainForm's countdown at once, so an already running
                    // countdown cannot close the program afterwards. If no MainForm exists, one is
                    // created first and not shown.
                    AppForms.FormHolder.MainForm.IdleTimer.Stop();
                }
            }
        }
        
        private void CloseButton_Click(object sender, System.EventArgs e) {
            // Closing runs MainForm2_FormClosing. FormHolder replaces the disposed instance the
            // next time this window is asked for.
            this.Close();
        }

        private void ChangePasswordButton_Click(object sender, System.EventArgs e) {
            // FormHolder returns the existing password window while it is still open, so repeated
            // clicks do not create a second copy.
            AppForms.FormHolder.PasswordChangeForm.Show();
        }
    }
}
