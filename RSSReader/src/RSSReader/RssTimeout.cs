using System;
using System.Collections.Generic;
using System.Threading;

namespace RSSReader
{
    /// <summary>
    /// Reads the feeds through RssManager within the timeout and raises the event that the result means:
    /// OnLoaded on success, OnErrorOccured on an error, OnTimeout on a network error or when the time runs out.
    /// </summary>
    public class RssTimeout
    {
        public delegate void RssHandler();
        public delegate void RssErrorHandler(string error);

        public event RssHandler OnLoaded;
        public event RssHandler OnTimeout;
        public event RssErrorHandler OnErrorOccured;

        private readonly string _mainFlowUrl;
        private readonly string _messagesUrl;
        private readonly int _timeout;
        private List<RssFeedItem> _feedItems = new List<RssFeedItem>();
        private List<RssEditorsMessage> _editorMessages = new List<RssEditorsMessage>();

        /// <param name="timeout">Seconds.</param>
        public RssTimeout(string mainFlowUrl, string messagesUrl, int timeout)
        {
            _mainFlowUrl = mainFlowUrl;
            _messagesUrl = messagesUrl;
            _timeout = timeout;
        }

        public List<RssFeedItem> FeedItems
        {
            get { return _feedItems; }
        }

        public List<RssEditorsMessage> EditorMessages
        {
            get { return _editorMessages; }
        }

        /// <summary>
        /// Loads the feeds and returns once they are read or the time is out.
        /// </summary>
        public void StartLoad()
        {
            RssManager manager = new RssManager();
            int result = (int)RSSData.RssResult.Failed;
            string error = string.Empty;
            Thread reader = new Thread(delegate()
            {
                try
                {
                    result = manager.ReadFeed(_mainFlowUrl, _messagesUrl, _timeout * 1000, out error);
                }
                catch (Exception ex)
                {
                    error = ex.ToString();
                }
            });
            reader.IsBackground = true;
            reader.Start();
            if (!reader.Join(_timeout * 1000))
            {
                if (OnTimeout != null) OnTimeout();
                return;
            }

            switch ((RSSData.RssResult)result)
            {
                case RSSData.RssResult.Success:
                    _feedItems = manager.FeedItems;
                    _editorMessages = manager.EditorMessages;
                    if (OnLoaded != null) OnLoaded();
                    break;
                case RSSData.RssResult.Failed:
                    if (OnErrorOccured != null) OnErrorOccured(error);
                    break;
                default:
                    if (OnTimeout != null) OnTimeout();
                    break;
            }
        }
    }
}
