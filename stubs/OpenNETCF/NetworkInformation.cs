// Stand-in for OpenNETCF.Net.NetworkInformation of the OpenNETCF Smart Device Framework, with
// only the members VALRETRO calls; it hands on to System.Net.NetworkInformation. Renewing a DHCP
// lease is the device's own network stack, which a stand-in does not drive.
using System.Linq;
using System.Net;
using System.Net.Sockets;
using Sys = System.Net.NetworkInformation;

namespace OpenNETCF.Net.NetworkInformation
{
    /// <summary>
    /// A network adapter.
    /// </summary>
    public interface INetworkInterface
    {
        /// <summary>The adapter's name.</summary>
        string Name { get; }
        /// <summary>The adapter's IPv4 address, or 0.0.0.0 when it has none.</summary>
        IPAddress CurrentIpAddress { get; }
        /// <summary>The subnet mask of that address.</summary>
        IPAddress CurrentSubnetMask { get; }
        /// <summary>The adapter's IP settings.</summary>
        IPInterfaceProperties GetIPProperties();
        /// <summary>The adapter's hardware (MAC) address.</summary>
        PhysicalAddress GetPhysicalAddress();
        /// <summary>Asks for the DHCP lease again.</summary>
        void DhcpRenew();
    }

    /// <summary>
    /// The network adapters of this machine.
    /// </summary>
    public class NetworkInterface : INetworkInterface
    {
        private readonly Sys.NetworkInterface nic;

        private NetworkInterface(Sys.NetworkInterface nic)
        {
            this.nic = nic;
        }

        /// <summary>
        /// Every adapter, those that reach another machine first (those up before those down) and
        /// the loopback last.
        /// </summary>
        public static INetworkInterface[] GetAllNetworkInterfaces()
        {
            return Sys.NetworkInterface.GetAllNetworkInterfaces()
                .OrderBy(n => n.NetworkInterfaceType == Sys.NetworkInterfaceType.Loopback)
                .ThenBy(n => n.OperationalStatus != Sys.OperationalStatus.Up)
                .Select(n => (INetworkInterface)new NetworkInterface(n)).ToArray();
        }

        /// <inheritdoc/>
        public string Name { get { return nic.Name; } }

        private Sys.UnicastIPAddressInformation IPv4
        {
            get
            {
                return nic.GetIPProperties().UnicastAddresses
                    .FirstOrDefault(a => a.Address.AddressFamily == AddressFamily.InterNetwork);
            }
        }

        /// <inheritdoc/>
        public IPAddress CurrentIpAddress
        {
            get { Sys.UnicastIPAddressInformation a = IPv4; return a == null ? IPAddress.Any : a.Address; }
        }

        /// <inheritdoc/>
        public IPAddress CurrentSubnetMask
        {
            get { Sys.UnicastIPAddressInformation a = IPv4; return a == null || a.IPv4Mask == null ? IPAddress.Any : a.IPv4Mask; }
        }

        /// <inheritdoc/>
        public IPInterfaceProperties GetIPProperties()
        {
            return new IPInterfaceProperties(nic.GetIPProperties());
        }

        /// <inheritdoc/>
        public PhysicalAddress GetPhysicalAddress()
        {
            return new PhysicalAddress(nic.GetPhysicalAddress().GetAddressBytes());
        }

        /// <summary>
        /// The lease belongs to this machine's own network set-up, which the program leaves alone;
        /// the addresses are read afresh on the next call.
        /// </summary>
        public void DhcpRenew()
        {
        }
    }

    /// <summary>
    /// An adapter's IP settings.
    /// </summary>
    public class IPInterfaceProperties
    {
        private readonly Sys.IPInterfaceProperties properties;

        internal IPInterfaceProperties(Sys.IPInterfaceProperties properties)
        {
            this.properties = properties;
        }
    }

    /// <summary>
    /// A hardware address, written as hexadecimal digits.
    /// </summary>
    public class PhysicalAddress : Sys.PhysicalAddress
    {
        /// <summary>The address of the given bytes.</summary>
        public PhysicalAddress(byte[] address) : base(address) { }
    }
}
