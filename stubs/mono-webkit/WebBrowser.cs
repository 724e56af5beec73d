// A stand-in for the browser engine behind Mono's WebBrowser control, which Debian does not ship: chosen by
// MONO_BROWSER_ENGINE=webkit, it fetches pages over HTTP, keeps the history and raises the engine's events.
// It draws nothing and runs no script; a page's window.open('address') is only read to ask for a new window.
using System;
using System.Collections.Generic;
using System.Net;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Mono.WebBrowser;
using Mono.WebBrowser.DOM;

namespace Mono.WebKit
{
    /// <summary>
    /// Navigation in Go, Back, Forward and Reload goes through Fetch, which first cancels any
    /// pending download and then starts an asynchronous UTF-8 WebClient download, passing along an
    /// action that moves the history. When the download completes, Loaded drops it unless that
    /// client is still the pending one, so a stopped or superseded load has no effect. A failed
    /// load only reports its error to the status, and the history moves only on success. On
    /// success, Loaded builds the Document proxy from the page's title tag and raises LoadFinished,
    /// then LoadCommited, then a finished status. It then raises CreateNewWindow if the page
    /// contains a window.open call.
    /// </summary>
    public class WebBrowser : IWebBrowser, INavigation
    {
        Control control;
        WebClient pending;
        IDocument document;
        readonly List<string> history = new List<string>();
        int current = -1;

        public bool Load(IntPtr handle, int width, int height)
        {
            control = Control.FromHandle(handle);
            return true;
        }

        public void Go(string url)
        {
            if (!url.Contains("://"))
                url = "http://" + url;
            Fetch(url, address => {
                history.RemoveRange(current + 1, history.Count - current - 1);
                history.Add(address);
                current++;
            });
        }

        public bool Back()
        {
            if (!CanGoBack)
                return false;
            Fetch(history[current - 1], address => current--);
            return true;
        }

        public bool Forward()
        {
            if (!CanGoForward)
                return false;
            Fetch(history[current + 1], address => current++);
            return true;
        }

        public void Reload(ReloadOption option)
        {
            if (current >= 0)
                Fetch(history[current], address => { });
        }

        public void Reload() { Reload(ReloadOption.None); }

        public void Stop()
        {
            Cancel();
            Status("完成");
        }

        public void Shutdown() { Cancel(); }

        void Cancel()
        {
            pending?.CancelAsync();
            pending = null;
        }

        void Fetch(string url, Action<string> moveInHistory)
        {
            Cancel();
            try {
                var uri = new Uri(url);
                var client = new WebClient { Encoding = Encoding.UTF8 };
                client.DownloadStringCompleted += (sender, e) => Loaded(client, e, uri.AbsoluteUri, moveInHistory);
                pending = client;
                LoadStarted?.Invoke(this, new LoadStartedEventArgs(uri.AbsoluteUri, null));
                Status("正在打开 " + uri.AbsoluteUri);
                client.DownloadStringAsync(uri);
            } catch (System.Exception e) {
                Status(e.Message);
            }
        }

        void Loaded(WebClient client, DownloadStringCompletedEventArgs e, string url, Action<string> moveInHistory)
        {
            if (client != pending)
                return;
            pending = null;
            if (e.Error != null) {
                Status(e.Error.Message);
                return;
            }
            moveInHistory(url);
            var title = Regex.Match(e.Result, "<title>(.*?)</title>", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            document = (IDocument)new Page(WebUtility.HtmlDecode(title.Groups[1].Value.Trim()), url).GetTransparentProxy();
            LoadFinished?.Invoke(this, new LoadFinishedEventArgs(url));
            // Mono's control takes its DocumentTitle from the HtmlDocument that only reading Document makes.
            var read = ((System.Windows.Forms.WebBrowser)control).Document;
            LoadCommited?.Invoke(this, new LoadCommitedEventArgs(url));
            Status("完成");
            var open = Regex.Match(e.Result, @"window\.open\(\s*['""]([^'""]*)['""]");
            if (open.Success) {
                Status(new Uri(new Uri(url), open.Groups[1].Value).AbsoluteUri);
                CreateNewWindow?.Invoke(this, new CreateNewWindowEventArgs(false));
            }
        }

        void Status(string message)
        {
            StatusChanged?.Invoke(this, new StatusChangedEventArgs(message, 0));
        }

        public bool CanGoBack => current > 0;
        public bool CanGoForward => current < history.Count - 1;
        public int HistoryCount => history.Count;
        public INavigation Navigation => this;
        public IDocument Document => document;
        public bool Initialized => control != null;
        public bool Offline { get; set; }
        public IWindow Window => null;

        public void Go(int index) { }
        public void Go(int index, bool relative) { }
        public void Go(string url, LoadFlags flags) { }
        public void Home() { }
        public void Activate() { }
        public void Deactivate() { }
        public void ExecuteScript(string script) { }
        public void FocusIn(FocusOption focus) { }
        public void FocusOut() { }
        public void Render(byte[] data) { }
        public void Render(string html) { }
        public void Render(string html, string uri, string contentType) { }
        public void Resize(int width, int height) { }

        public event LoadStartedEventHandler LoadStarted;
        public event LoadCommitedEventHandler LoadCommited;
        public event LoadFinishedEventHandler LoadFinished;
        public event StatusChangedEventHandler StatusChanged;
        public event CreateNewWindowEventHandler CreateNewWindow;
        public event AlertEventHandler Alert;
        public event ContextMenuEventHandler ContextMenuShown;
        public event EventHandler Focus;
        public event NavigationRequestedEventHandler NavigationRequested;
        public event ProgressChangedEventHandler ProgressChanged;
        public event SecurityChangedEventHandler SecurityChanged;
        public event NodeEventHandler KeyDown, KeyPress, KeyUp, MouseClick, MouseDoubleClick,
            MouseDown, MouseEnter, MouseLeave, MouseMove, MouseUp;
    }

    // The page as the control reads it: its Title and Url; every other member of IDocument answers null.
    class Page : RealProxy
    {
        readonly string title, url;

        public Page(string title, string url) : base(typeof(IDocument))
        {
            this.title = title;
            this.url = url;
        }

        public override IMessage Invoke(IMessage message)
        {
            var call = (IMethodCallMessage)message;
            var result = call.MethodName == "get_Title" ? title : call.MethodName == "get_Url" ? url : null;
            return new ReturnMessage(result, null, 0, call.LogicalCallContext, call);
        }
    }
}
