// Stand-in for the WebKit engine of Mono's WebBrowser (assembly mono-webkit, loaded when MONO_BROWSER_ENGINE=webkit).
// It renders nothing: it fetches the page for real and answers GetElementById and GetAttribute from its HTML.
// The one part in C#: Visual Basic can't declare the interface's CreateNewWindow event (BC31084).
// Members that nobody calls throw NotSupportedException.
using System;
using System.Net;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using System.Text.RegularExpressions;
using System.Threading;
using Mono.WebBrowser;
using Mono.WebBrowser.DOM;

namespace Mono.WebKit
{
    public class WebBrowser : IWebBrowser
    {
        int navigations;
        string html;

        public bool Load(IntPtr handle, int width, int height) => true;
        public void Shutdown() { }
        public void FocusOut() { }
        public void Activate() { }
        public void Deactivate() { }
        public void Resize(int width, int height) { }
        public void FocusIn(FocusOption focus) => throw new NotSupportedException();
        public void Render(byte[] data) => throw new NotSupportedException();
        public void Render(string html) => throw new NotSupportedException();
        public void Render(string html, string uri, string contentType) => throw new NotSupportedException();
        public void ExecuteScript(string script) => throw new NotSupportedException();
        public bool Initialized => throw new NotSupportedException();
        public IWindow Window => throw new NotSupportedException();
        public bool Offline { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public INavigation Navigation => (INavigation)new Dom(typeof(INavigation), this, null).GetTransparentProxy();
        public IDocument Document => (IDocument)new Dom(typeof(IDocument), this, html).GetTransparentProxy();

        public event NodeEventHandler KeyDown, KeyPress, KeyUp, MouseClick, MouseDoubleClick, MouseDown, MouseEnter, MouseLeave, MouseMove, MouseUp;
        public event EventHandler Focus;
        public event CreateNewWindowEventHandler CreateNewWindow;
        public event AlertEventHandler Alert;
        public event LoadStartedEventHandler LoadStarted;
        public event LoadCommitedEventHandler LoadCommited;
        public event ProgressChangedEventHandler ProgressChanged;
        public event LoadFinishedEventHandler LoadFinished;
        public event StatusChangedEventHandler StatusChanged;
        public event SecurityChangedEventHandler SecurityChanged;
        public event ContextMenuEventHandler ContextMenuShown;
        public event NavigationRequestedEventHandler NavigationRequested;

        // As in a browser, a newer Go overrides an older one: only the last raises LoadFinished, on the UI thread.
        // A page that can't be fetched loads as an empty error page.
        void Go(string url)
        {
            int navigation = ++navigations;
            SynchronizationContext ui = SynchronizationContext.Current;
            ThreadPool.QueueUserWorkItem(state =>
            {
                string page;
                try { page = new WebClient().DownloadString(url); }
                catch (WebException) { page = ""; }
                ui.Post(posted =>
                {
                    if (navigation != navigations) return;
                    html = page;
                    LoadFinished?.Invoke(this, new LoadFinishedEventArgs(url));
                }, null);
            });
        }

        // The navigation, the document and its elements: Go and Reload (which, as IE's Refresh, loads nothing),
        // GetElementById and GetAttribute, read from the tag's HTML.
        class Dom : RealProxy
        {
            readonly WebBrowser browser;
            readonly string html;

            public Dom(Type type, WebBrowser browser, string html) : base(type)
            {
                this.browser = browser;
                this.html = html;
            }

            public override IMessage Invoke(IMessage message)
            {
                var call = (IMethodCallMessage)message;
                object result = null;
                switch (call.MethodName)
                {
                    case "Go": browser.Go((string)call.Args[0]); break;
                    case "Reload": break;
                    case "GetElementById":
                        Match tag = Regex.Match(html, "<[^>]*\\sid=\"" + Regex.Escape((string)call.Args[0]) + "\"[^>]*>");
                        if (tag.Success) result = new Dom(typeof(IElement), browser, tag.Value).GetTransparentProxy();
                        break;
                    case "GetAttribute":
                        result = Regex.Match(html, "\\s" + Regex.Escape((string)call.Args[0]) + "=\"([^\"]*)\"").Groups[1].Value;
                        break;
                    default: return new ReturnMessage(new NotSupportedException(call.MethodName), call);
                }
                return new ReturnMessage(result, null, 0, call.LogicalCallContext, call);
            }
        }
    }
}
