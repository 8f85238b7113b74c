/*
 * Declares a single-method contract, ShowView, that implementing types provide to display
 * themselves.
 */
namespace RSSReader
{
    interface IView
    {
        void ShowView();
    }
}
