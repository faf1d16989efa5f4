// Stand-in for Windows.Foundation (WinRT): the typed event handler that the Bluetooth LE types raise.
namespace Windows.Foundation
{
    public delegate void TypedEventHandler<TSender, TResult>(TSender sender, TResult args);
}
