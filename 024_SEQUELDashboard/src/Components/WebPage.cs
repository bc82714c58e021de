/*
 * Wraps a WinForms WebBrowser as a dashboard component that loads the address assigned to URL, and
 * forwards the browser's Enter, Paint, size and location events to the base class's raise methods.
 * The URL setter routes through Navigate, which normalizes the address and stores it only when
 * navigation was started.
 */
#region Using directives

using System;
using System.Windows.Forms;
using System.ComponentModel;

#endregion

namespace SEQUEL.Dashboard.Components
{
    /// <summary>
    /// This is a web browser control
    /// </summary>
    internal class WebPage : BaseComponent
    {
        #region Private Data

        private readonly WebBrowser _UiComponent;
        private string _url = "";

        #endregion

        /// <summary>
        /// Constructor
        /// </summary>
        public WebPage()
        {
            _UiComponent = new WebBrowser();
            // Script errors raised by loaded pages are suppressed so they do not open dialogs.
            _UiComponent.ScriptErrorsSuppressed = true;
            _UiComponent.Navigated += webBrowser_Navigated;

            UiComponent.Visible = true;

            UiComponent.Enter += Component_Enter;
            UiComponent.Paint += Component_Paint;
            UiComponent.ClientSizeChanged += Component_Changed;
            UiComponent.LocationChanged += Component_Changed;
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

        /// <summary>
        /// Web Address
        /// </summary>
        [Category("Appearance")]
        [Description("Web Address")]
        public string URL
        {
            get
            {
                return _url;
            }
            set
            {
                // Value is passed by ref, so the stored address is the normalized one Navigate
                // produced; when Navigate returns false, the previous URL is kept.
                if (Navigate(ref value))
                {
                    _url = value;
                }
            }
        }

        private bool Navigate(ref string address)
        {
            // Null, empty and about:blank are rejected without navigating, which leaves URL at its
            // previous value.
            if (string.IsNullOrEmpty(address)) return false;
            if (address.Equals("about:blank")) return false;
            if (!address.StartsWith("http://") &&
                !address.StartsWith("https://"))
            {
                address = "http://" + address;
            }
            try
            {
                // A malformed address makes the Uri constructor throw UriFormatException, which
                // becomes a false result, so the setter leaves URL unchanged.
                _UiComponent.Navigate(new Uri(address));
                return true;
            }
            catch (System.UriFormatException)
            {
                return false;
            }
        }

        private void webBrowser_Navigated(object sender, WebBrowserNavigatedEventArgs e)
        {
        }

        /// <summary>
        /// Display ui component
        /// </summary>
        [Browsable(false)]
        public override Control UiComponent
        {
            get
            {
                return _UiComponent;
            }
        }

        #endregion

        #region Public Methods

        /// <summary>
        /// Make a shallow copy of this web page
        /// </summary>
        /// <returns></returns>
        public WebPage ShallowCopy()
        {
            // Field references are copied, so the copy shares this instance's WebBrowser control.
            return (WebPage)MemberwiseClone();
        }

        internal void CopyPropertiesFrom(WebPage web, System.Drawing.Point offset)
        {
            // Assigning URL runs the source's address through Navigate again, which starts a load
            // in this browser; X and Y are shifted by the offset.
            URL = web.URL;
            Height = web.Height;
            Width = web.Width;
            X = web.X + offset.X;
            Y = web.Y + offset.Y;
        }
    }

    #endregion
}
