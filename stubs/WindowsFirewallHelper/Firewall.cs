// Stand-in for WindowsFirewallHelper: the Windows firewall is the host and is not on this machine.
// This plain stand-in keeps the firewall rules in memory for the life of the process, so that the
// callers' rule handling (remove by name, create port rules, enable inbound ICMP) runs.
using System;
using System.Collections.Generic;

namespace WindowsFirewallHelper
{
    [Flags]
    public enum FirewallProfiles { Domain = 1, Private = 2, Public = 4 }

    public enum FirewallAction { Block = 0, Allow = 1 }

    public enum FirewallDirection { Inbound = 0, Outbound = 1 }

    public enum FirewallProtocol { Any = 0, TCP = 6, UDP = 17, ICMPv4 = 1 }

    public interface IRule
    {
        string Name { get; set; }
        FirewallAction Action { get; set; }
        FirewallDirection Direction { get; set; }
        FirewallProfiles Profiles { get; set; }
        FirewallProtocol Protocol { get; set; }
        ushort[] LocalPorts { get; set; }
        bool IsEnable { get; set; }
    }

    /// <summary>A rule held by the stand-in firewall.</summary>
    public class FirewallRule : IRule
    {
        public string Name { get; set; } = string.Empty;
        public FirewallAction Action { get; set; }
        public FirewallDirection Direction { get; set; } = FirewallDirection.Inbound;
        public FirewallProfiles Profiles { get; set; }
        public FirewallProtocol Protocol { get; set; } = FirewallProtocol.Any;
        public ushort[] LocalPorts { get; set; } = new ushort[0];
        public bool IsEnable { get; set; } = true;
    }

    public interface IFirewall
    {
        bool IsSupported { get; }
        ICollection<IRule> Rules { get; }
        IRule CreatePortRule(FirewallProfiles profiles, string name, FirewallAction action);
    }

    /// <summary>The in-memory firewall of this process.</summary>
    public class InMemoryFirewall : IFirewall
    {
        public bool IsSupported => true;

        public ICollection<IRule> Rules { get; } = new List<IRule>();

        public IRule CreatePortRule(FirewallProfiles profiles, string name, FirewallAction action)
        {
            return new FirewallRule { Name = name, Profiles = profiles, Action = action, Direction = FirewallDirection.Inbound };
        }
    }

    public static class FirewallManager
    {
        public static IFirewall Instance { get; } = new InMemoryFirewall();
    }
}
