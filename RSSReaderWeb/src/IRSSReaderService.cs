/*
 * Declares the service contract with one operation returning a feed's items.
 */
using System.Collections.Generic;
using System.ServiceModel;

namespace RSSReader.Web
{
    [ServiceContract]
    public interface IRSSReaderService
    {
        [OperationContract]
        IEnumerable<RSSItem> GetFeed(string uri);
    }
}
