using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace EncFeaturesAtPoint
{
    /// <summary>
    /// Class to fetch features at a point and display a filterable catalogue/feature browser to let users see as much
    /// detail as required about the feature.
    /// </summary>
    class FeaturesAtPoint
    {
        /// <summary>
        /// Setting Browser moves the Navigating handler to the new control. Every public method
        /// except the CanGo properties throws while it is null.
        /// </summary>
        private WebBrowser _browser;

        /// <summary>
        /// WebBrowser to display HTML description of an object
        /// </summary>
        public WebBrowser Browser
        {
            get { return _browser; }
            set
            {
                if (_browser != value)
                {
                    // Unhook the old browser first, so a replaced browser no longer sends its link
                    // clicks here.
                    if (_browser != null)
                    {
                        // Remove handler
                        _browser.Navigating -= Navigating;
                    }

                    _browser = value;

                    if (_browser != null)
                    {
                        // Force browser to load blank document to avoid javascript errors about event.returnvalue
                        _browser.DocumentText = DefaultHtml;
                        // Add handler
                        _browser.Navigating += Navigating;
                    }
                }
            }
        }

        /// <summary>
        /// Html to display if no features at point
        /// </summary>
        public string DefaultHtml
        {
            get { return _defaultHtml; }
            set { _defaultHtml = value; }
        }

        private string _defaultHtml = "<html>\t" +
            "<body>\t" +
            "</body></html>";

        private ENCX.HTMLGenerator _htmlGenerator = new ENCX.HTMLGenerator();

        /// <summary>
        /// Create HTML files containing information about features at the given screen X,Y position
        /// </summary>
        public void SetPosition(ENCX.S57Draw draw, int X, int Y)
        {
            // Runs outside the try, so a missing browser reaches the caller instead of being
            // hidden by the blank-page fallback.
            CheckBrowser();
            
            try
            {
                ENCX.PixelPoint pixelPoint = new ENCX.PixelPoint();
                pixelPoint.X = X;
                pixelPoint.Y = Y;

                // Claim what we had was invalid
                _browserHistory.Clear();
                // -1 means no current page. With an empty list, CanGoBack and CanGoForward are
                // both false.
                _browserHistoryCurrent = -1;

                _htmlGenerator.S57PropertiesAtPoint(draw, pixelPoint);
                GoToUrl("home");
                // Skips the blank-page fallback below, which only runs when the SDK call or
                // navigation throws.
                return;
            }
            catch (Exception)
            {
                ;
            }

            // After a failure the history stays empty, so Back, Forward and Reload do nothing
            // until the next successful click.
            _browser.DocumentText = DefaultHtml;
        }

        private List<string> _browserHistory = new List<string>();
        private int _browserHistoryCurrent = -1;

        /// <summary>
        /// True if back is allowed
        /// </summary>
        public bool CanGoBack
        {
            // Index 0 is the oldest page, so Back needs at least one page before the current one.
            get { return _browserHistoryCurrent > 0; }
        }

        /// <summary>
        /// True if forward is allowed
        /// </summary>
        public bool CanGoForward
        {
            get { return _browserHistoryCurrent < _browserHistory.Count - 1; }
        }

        /// <summary>
        /// Goto previous page
        /// </summary>
        public void GoBack()
        {
            CheckBrowser();
            
            if (_browserHistoryCurrent > 0)
            {
                _browserHistoryCurrent--;
                _browser.DocumentText = _htmlGenerator.HTML(_browserHistory[_browserHistoryCurrent]);
            }
        }

        /// <summary>
        /// Goto next page
        /// </summary>
        public void GoForward()
        {
            CheckBrowser();
            
            if (_browserHistoryCurrent < _browserHistory.Count - 1)
            {
                _browserHistoryCurrent++;
                _browser.DocumentText = _htmlGenerator.HTML(_browserHistory[_browserHistoryCurrent]);
            }
        }

        /// <summary>
        /// Goto home page
        /// </summary>
        public void GoHome()
        {
            CheckBrowser();
            // The blank page means nothing was generated for a position, so there is no home page
            // to show.
            if (Browser.DocumentText != DefaultHtml)
            {
                GoToUrl("home");
            }
        }

        private void GoToUrl(string s)
        {
            string browserText = _htmlGenerator.HTML(s);

            // An empty result leaves the history and the page unchanged.
            if (browserText != "")
            {
                // Remove redundant history if jumped around history
                if (_browserHistoryCurrent + 1 < _browserHistory.Count)
                {
                    // With [home, a, b] and current 0, going to c removes a and b: start 1, count
                    // 3 - 0 - 1 = 2.
                    _browserHistory.RemoveRange(_browserHistoryCurrent + 1, _browserHistory.Count - _browserHistoryCurrent - 1);
                }

                // Remove duplicate entries in list
                while (_browserHistory.Count > 0 && _browserHistory[_browserHistory.Count - 1] == s)
                {
                    _browserHistory.RemoveAt(_browserHistory.Count - 1);
                }

                // Add new URL to the end of the list, and make it current
                _browserHistoryCurrent = _browserHistory.Count;
                _browserHistory.Add(s);

                _browser.DocumentText = browserText;
            }
        }

        private void Navigating(object sender, WebBrowserNavigatingEventArgs e)
        {
            CheckBrowser();

            // Only links with the clickevent scheme are handled here. Any other URL loads
            // normally.
            if (e.Url.Scheme.ToLowerInvariant() == "clickevent")
            {
                string id = e.Url.LocalPath;
                
                switch (_htmlGenerator.ProcessEvent(id))
                {
                    case ENCX.HTMLAction.SHA_MightBeUrl:
                        GoToUrl(id);
                        break;

                    case ENCX.HTMLAction.SHA_GoHome:
                    case ENCX.HTMLAction.SHA_UpdatePagesAndGoHome:
                        GoHome();
                        break;

                    case ENCX.HTMLAction.SHA_GoBack:
                        GoBack();
                        break;

                    case ENCX.HTMLAction.SHA_GoForward:
                        GoForward();
                        break;

                    case ENCX.HTMLAction.SHA_UpdatePagesAndReloadCurrentPage:
                        // Guards the -1 index left by a failed SetPosition.
                        if (_browserHistoryCurrent >= 0 && _browserHistoryCurrent < _browserHistory.Count)
                        {
                            _browser.DocumentText = _htmlGenerator.HTML(_browserHistory[_browserHistoryCurrent]);
                        }
                        break;
                }

                // Stops the browser from loading the clickevent URL itself, since the page has
                // already been set through DocumentText.
                e.Cancel = true;
            }
        }

        private void CheckBrowser()
        {
            if (_browser == null)
            {
                throw new Exception("Browser Property cannot be null");
            }
        }
    }
}
