/*
 * Sample RPC target that answers every call with an already completed task: true for a ping, the
 * machine name, or the local time. HeaderBeispiel is a static name string.
 */
using IXRITRA.Funktionen.Configuration;
using System;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen.JsonRpc.Beispiel
{
    public class BeispielServer : IBeispielInterface
    {
        public  async Task<bool> PingAsync()
        {
            return await Task.FromResult( true);
        }

        public static string HeaderBeispiel = "GsBroadcastBeispielHeader";

        public  async Task<string> ServerNameAsync()
        {
            return  await Task.FromResult(Environment.MachineName);
        }

        public  async Task<DateTime> ServerUhrzeitAsync()
        {
            return  await Task.FromResult(DateTime.Now);

        }


    }
}
