/*
 * Declares a COM-visible contract for releasing resources asynchronously through a task-returning
 * DisposeAsync.
 */
namespace Alrinor.Sdk.Common.Public
{
    using System.Runtime.InteropServices;
    using System.Threading.Tasks;

    [ComVisible(true)]
    public interface IAsyncDisposable
    {
        Task DisposeAsync();
    }
}
