/*
 * Shows an image file in a PictureBox on the dashboard. Setting FileName loads the image. A name
 * starting with *REPOSITORY is first copied to a local file by the controller; that path is kept
 * in RepositoryTempFile and deleted when the name changes again. A successful load sizes the
 * control to the image and then switches to stretching. A failure shows error text over the
 * picture in a label that is created once and later hidden.
 */
using System;
using System.Drawing;
using System.IO;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using SEQUEL.Dashboard.PropertyGridEditors;

namespace SEQUEL.Dashboard.Components
{
    internal class GraphicPictureBox : BaseComponent
    {
        private Label _errorLabel;
        private string _FileName;

        private readonly PictureBox _UiComponent;

        public GraphicPictureBox(DashboardController controller, string FileName)
        {

            Controller = controller;
            _UiComponent = new PictureBox();

            UiComponent.Visible = true;
            UiComponent.Enter += Component_Enter;
            UiComponent.Paint += Component_Paint;
            UiComponent.ClientSizeChanged += Component_Changed;
            UiComponent.LocationChanged += Component_Changed;
        }

        /// <summary>
        /// Creates the label on first use, docked to fill the picture box, and reuses it
        /// afterwards; the newline in the message puts the file name on a second line.
        /// </summary>
        private void ShowError(string errMsg)
        {
            if (_errorLabel == null)
            {
                _errorLabel = new Label();
                _errorLabel.Left = 0; _errorLabel.Top = 0;
                _errorLabel.AutoSize = false;
                _errorLabel.Dock = DockStyle.Fill;
                _UiComponent.Controls.Add(_errorLabel);
            }

            _errorLabel.Text = errMsg;
            _errorLabel.Visible = true;

        }

        /// <summary>
        /// Hides the label rather than removing it, so a later ShowError can show it again.
        /// </summary>
        private void RemoveError()
        {
            if (_errorLabel != null)
            {
                _errorLabel.Visible = false;
            }
        }

        private void Component_Enter(object sender, EventArgs e)
        {
            RaiseEnterEvent(EventArgs.Empty);
        }


        private void Component_Changed(object sender, EventArgs e)
        {
            RaiseComponentChangedEvent(EventArgs.Empty);
        }

        private void Component_Paint(object sender, PaintEventArgs e)
        {
            RaiseComponentPaintedEvent(e);
        }

        #region Properties

        [Category("Graphic")]
        [Description("Disk location to load image from")]
        [DisplayName("File Name")]
        [Editor(typeof(GraphicEditor), typeof(UITypeEditor))]
        public string FileName
        {
            get
            {
                return _FileName;
            }
            set
            {
                // Assigning the same name does nothing: no reload and no temp-file deletion.
                if (_FileName != value)
                {
                    // The previous repository copy is deleted before the new name is stored.
                    DeleteTempFile();
                    _FileName = value;
                    if (value.StartsWith("*REPOSITORY", StringComparison.CurrentCultureIgnoreCase))
                    {
                        // CopyFileFromRepository rewrites value through ref to the local copy's
                        // path, while _FileName keeps the repository name for the error text. On
                        // failure the setter returns before RefreshUi.
                        if (Controller.CopyFileFromRepository(ref value) == false)
                        {
                            ShowError("Error loading graphic file:\n" + _FileName);
                            return;
                        }
                        RepositoryTempFile = value;
                    }
                    _UiComponent.SizeMode = PictureBoxSizeMode.Normal; // initially load at normal size
                    try
                    {
                        _UiComponent.Load(value);
                        // Normal mode leaves the image at its natural size, so the control takes
                        // the image's width and height before stretching is turned on.
                        _UiComponent.Height = _UiComponent.Image.Height;
                        _UiComponent.Width = _UiComponent.Image.Width;
                        _UiComponent.SizeMode = PictureBoxSizeMode.StretchImage; // set to stretch to size

                        RemoveError();
                    }
                    catch (Exception)
                    {
                        ShowError("Error loading graphic file:\n" + _FileName);
                    }
                    
                    // Refreshes the UI after both a successful load and a caught load error.
                    Controller.RefreshUi();

                }
            }
        }

        [Browsable(false)]
        public string RepositoryTempFile { get; set; }


        [Category("Graphic")]
        [Description("Image to display")]
        [ReadOnly(true)]
        public Image Image
        {
            get
            {
                return _UiComponent.Image;
            }
            set
            {
                _UiComponent.Image = value;
            }
        }

#endregion

        [Browsable(false)]
        public override Control UiComponent
        {
            get
            {
                return _UiComponent;
            }
        }

        /// <summary>
        /// Does nothing when RepositoryTempFile is empty. A failed delete is swallowed, and the
        /// path is then kept.
        /// </summary>
        internal void DeleteTempFile()
        {
            if (RepositoryTempFile != "")
            {
                try
                {
                    File.Delete(RepositoryTempFile);
                    RepositoryTempFile = "";
                }
                catch (Exception)
                {
                }
            }
        }

        /// <summary>
        /// Shows a message when, after an asynchronous load, the picture box is displaying its
        /// ErrorImage.
        /// </summary>
        private void _UiComponent_LoadCompleted(object sender, AsyncCompletedEventArgs e)
        {
            if (_UiComponent.Image == _UiComponent.ErrorImage)
                MessageBox.Show("error");
        }

        /// <summary>
        /// MemberwiseClone copies references, so the copy shares this PictureBox and error label.
        /// </summary>
        public GraphicPictureBox ShallowCopy()
        {
            return (GraphicPictureBox)this.MemberwiseClone();
        }

        /// <summary>
        /// FileName is set first because loading resizes the control to the image. The following
        /// Height and Width restore the source size, and the source's Image replaces the loaded
        /// one.
        /// </summary>
        internal void CopyPropertiesFrom(GraphicPictureBox pic, Point offset)
        {
            FileName = pic.FileName;
            Image = pic.Image;
            Height = pic.Height;
            Width = pic.Width;
            X = pic.X + offset.X;
            Y = pic.Y + offset.Y;
        }
    }

}
