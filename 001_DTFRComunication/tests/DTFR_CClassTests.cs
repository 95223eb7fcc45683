/*
 * Tests DTFR_CClass against a pseudo-terminal peer that plays the device on COM97. Each test opens
 * the class, sends a request, lets the peer read what the class wrote and write back a reply, and
 * then checks the events raised, in order. The constructor hooks handlers to the class's static
 * events; each handler turns its event into a text in a blocking queue. Next takes those texts one
 * at a time, with a timeout. xUnit builds a new instance for each test, and Dispose unhooks the
 * handlers, so a later test never receives an earlier test's events.
 */
using System;
using System.Collections.Concurrent;
using System.IO.Ports;
using System.Linq;
using System.Threading;
using Xunit;
using static DTFR_Comunication.DTFR_CClass;

// DTFR_CClass keeps its events and state in statics: one test at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace DTFR_Comunication.Tests
{
    public sealed class DTFR_CClassTests : IDisposable
    {
        /// <summary>
        /// Only Port gets a link from PtyPeer, so opening NoPort fails.
        /// </summary>
        const int Port = 97, NoPort = 96;
        readonly PtyPeer peer = new PtyPeer(Port);
        readonly DTFR_CClass dtfr = new DTFR_CClass();
        /// <summary>
        /// The queue lets the test wait for events that are raised after the call that caused them
        /// has returned.
        /// </summary>
        readonly BlockingCollection<string> events = new BlockingCollection<string>();

        public DTFR_CClassTests()
        {
            DTFRUSBEVNT_StatusComunicationPort += OnStatus;
            DTFRUSBEVNT_ComunicationERROR += OnComERROR;
            DTFRUSBEVNT_GeneralERROR += OnGeneralERROR;
            DTFRUSBEVNT_TimoutERROR += OnTimeout;
            DTFRUSBEVNT_RxFROMDTFR += OnRx;
            DTFRUSBEVNT_EndRqSequencePARAMETER += OnEndRq;
        }

        public void Dispose()
        {
            // The class is disposed before the peer, so its port is closed before the
            // pseudo-terminal and its link go away.
            dtfr.DTFRUSB_Dispose();
            DTFRUSBEVNT_StatusComunicationPort -= OnStatus;
            DTFRUSBEVNT_ComunicationERROR -= OnComERROR;
            DTFRUSBEVNT_GeneralERROR -= OnGeneralERROR;
            DTFRUSBEVNT_TimoutERROR -= OnTimeout;
            DTFRUSBEVNT_RxFROMDTFR -= OnRx;
            DTFRUSBEVNT_EndRqSequencePARAMETER -= OnEndRq;
            peer.Dispose();
        }

        void OnStatus(bool open) => events.Add("Status " + open);
        void OnComERROR(bool rq, bool err, string msg) => events.Add($"ComERROR {rq} {err} {msg}");
        void OnGeneralERROR(string msg) => events.Add("GeneralERROR " + msg);
        void OnTimeout() => events.Add("Timeout");
        void OnRx(_INFOCMD_TXRX rx) => events.Add("Rx " + Convert.ToHexString(rx.bt_DataToRECEIVE));
        void OnEndRq(_INFOCMD_TXRX rx) => events.Add("EndRq " + Convert.ToHexString(rx.bt_DataToRECEIVE));

        /// <summary>
        /// On timeout this returns "no event", so a failing assert shows that text instead of
        /// hanging.
        /// </summary>
        string Next(int ms = 3000) => events.TryTake(out string e, ms) ? e : "no event";

        bool Open(int port = Port)
        {
            dtfr.DTFRUSB_SetPropertyComunication(new DTFR_ParamsComunication
            {
                DTFR_ComPort = port, DTFR_BaudRate = 9600, DTFR_DataBits = 8, DTFR_DataParity = Parity.None,
                DTFR_StopBits = StopBits.One, DTFR_HandShake = Handshake.None, DTFR_SleepBetweenBytesToRead = 5
            });
            return dtfr.DTFRUSB_RequestOpenComunication();
        }

        // Sends STX, cmd, data, ETX; the device reads it and answers with reply (none when null); returns what it read.
        // The class waits for expected bytes, by default the reply's length.
        byte[] Send(char cmd, byte[] reply, int element = -1, int total = -1, bool async = false, int expected = 0)
        {
            var tx = INFOCMD_TXRX;
            tx.bt_CmdIS = new byte[] { 0x02, (byte)cmd };
            tx.bt_DataToSEND = new byte[] { 0x02, (byte)cmd, 0x11, 0x03 };
            // A positive expected wins. Otherwise the reply's length is used, or 3 when there is
            // no reply. For example, Frame with a four-byte body gives 1 + 4 + 3 = 8.
            tx.nLenForAnalizeReceived = expected > 0 ? expected : reply?.Length ?? 3;
            tx.nNumberOfElement = element;
            tx.nNumberTOTALOfElements = total;
            dtfr.DTFRUSB_SendBytesToComPort(tx, async);
            // The reply is written only after the peer has read the request, so the class is
            // already waiting for it.
            byte[] request = peer.Read();
            if (reply != null) peer.Write(reply);
            return request;
        }

        // STX, body, ETX, CRC16 (the class does not check the CRC).
        static byte[] Frame(params byte[] body) => new byte[] { 0x02 }.Concat(body).Concat(new byte[] { 0x03, 0x5A, 0xA5 }).ToArray();

        [Fact]
        public void Open_GivesTrueAndRaisesPortOpen()
        {
            Assert.True(Open());
            Assert.Equal("Status True", Next());
        }

        [Theory]
        [InlineData(false)]
        [InlineData(true)]
        public void Send_WritesRequestAndRaisesReplyCutToItsLength(bool async)
        {
            Open();
            // Discards the "Status True" raised by Open.
            Next();
            // The class awaits all 8 bytes, but the length byte 0x02 allows two data bytes. The
            // event therefore carries 41 02 AA BB, without the STX, CC, ETX and CRC.
            byte[] reply = Frame(0x41, 0x02, 0xAA, 0xBB, 0xCC); // one data byte more than the length says
            Assert.Equal("02411103", Convert.ToHexString(Send('A', reply, async: async)));
            Assert.Equal("Rx 4102AABB", Next());
        }

        [Fact]
        public void NoReply_RaisesTimeout()
        {
            Open();
            Next();
            Send('A', null);
            // The test waits for the class's polling period plus 3 s.
            Assert.Equal("Timeout", Next(CLSRX_PollingOnCOM + 3000));
        }

        [Fact]
        public void ShortReply_RaisesTimeoutAndTheNextReplyIsRead()
        {
            Open();
            Next();
            // Only four of the eight expected bytes arrive, so the class times out. The second
            // Send checks that those leftover bytes do not spoil the next reply.
            Send('A', new byte[] { 0x02, 0x41, 0x02, 0xAA }, expected: 8);
            Assert.Equal("Timeout", Next(CLSRX_PollingOnCOM + 3000));
            Send('A', Frame(0x41, 0x02, 0xAA, 0xAB));
            Assert.Equal("Rx 4102AAAB", Next());
        }

        [Fact]
        public void Close_ClearAndDispose()
        {
            Open();
            Next();
            peer.Write(new byte[] { 1, 2, 3, 4 }); // nothing was asked: stays in the input buffer
            // The test waits for the written bytes to reach the input buffer of the port the class
            // opened.
            SpinWait.SpinUntil(() => DTFR_IO.Dummy_ObjectCOM.BytesToRead == 4, 3000);
            Assert.Equal(4, DTFR_IO.Dummy_ObjectCOM.BytesToRead);
            dtfr.DTFRUSB_ClearSerialBuffer();
            Assert.Equal(0, DTFR_IO.Dummy_ObjectCOM.BytesToRead);

            Assert.True(dtfr.DTFRUSB_RequestCloseComunication());
            Assert.Equal("Status False", Next());
            // A second close returns false but still raises Status False.
            Assert.False(dtfr.DTFRUSB_RequestCloseComunication());
            Assert.Equal("Status False", Next());

            Open();
            // Dispose alone must close a port that is open.
            dtfr.DTFRUSB_Dispose();
            Assert.False(DTFR_IO.Dummy_ObjectCOM.IsOpen);
        }

        [Fact]
        public void CommandP_TakesTwoByteLengthLowFirst()
        {
            Open();
            Next();
            byte[] data = Enumerable.Range(0, 257).Select(i => (byte)i).ToArray();
            // The length bytes 00 01 are read low byte first, giving 0x0100 = 256. Of the 257 data
            // bytes, only the first 256 appear in the event, after 'P' and the two length bytes.
            Send('P', Frame(new byte[] { (byte)'P', 0x00, 0x01 }.Concat(data).ToArray())); // length 256
            Assert.Equal("Rx 500001" + Convert.ToHexString(data, 0, 256), Next());
        }

        [Fact]
        public void LastElementOfSequence_RaisesEndInsteadOfRx()
        {
            Open();
            Next();
            // Element 2 of 3 raises Rx, and the last element raises EndRq instead.
            Send('A', Frame(0x41, 0x02, 0xAA, 0xAB), element: 2, total: 3);
            Assert.Equal("Rx 4102AAAB", Next());
            Send('A', Frame(0x41, 0x02, 0xBB, 0xBC), element: 3, total: 3);
            Assert.Equal("EndRq 4102BBBC", Next());
        }

        [Fact]
        public void Send_WithPortClosedOrNoData_ReportsIt()
        {
            // Sending while the port is closed raises Status False, not an error.
            dtfr.DTFRUSB_SendBytesToComPort(INFOCMD_TXRX);
            Assert.Equal("Status False", Next());

            Open();
            Next();
            var tx = INFOCMD_TXRX;
            tx.bt_CmdIS = new byte[] { 0x02, (byte)'A' };
            // A command with no bytes to send raises GeneralERROR.
            dtfr.DTFRUSB_SendBytesToComPort(tx);
            Assert.Equal("GeneralERROR ERROR: Empty Transmit Buffer!!", Next());
        }

        [Fact]
        public void BadPort_GivesFalseAndRaisesComunicationError()
        {
            Assert.False(Open(NoPort));
            // Only the start of the message is fixed; further text may follow it.
            Assert.StartsWith("ComERROR True True Numero di porta non valido!", Next());
        }
    }
}
