// Stand-in for Redemption (Outlook Redemption's RDO objects), which can't be had here: RDOSession opens an
// Outlook .msg file through the MsgReader package and gives the RDOMail members the callers read.
// CreateObject("pbRedemption.pbRDOSession") finds RDOSession by its ProgId attribute.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using MsgReader.Outlook;

namespace Redemption
{
    [ProgId("pbRedemption.pbRDOSession")]
    public class RDOSession
    {
        public RDOMail GetMessageFromMsgFile(string FileName)
        {
            // The .msg file is read once into a fixed RDOMail and then closed, whereas a
            // Redemption RDOMail stays tied to the file, so its properties can be set and saved
            // back.
            using (var message = new Storage.Message(FileName)) return new RDOMail(message);
        }
    }

    public class RDOMail
    {
        internal RDOMail(Storage.Message m)
        {
            ConversationTopic = m.ConversationTopic;
            SenderName = m.Sender?.DisplayName;
            SenderEmailAddress = m.Sender?.Email;
            Recipients = new RDORecipients(m.Recipients.Select(r => new RDORecipient(r.DisplayName ?? r.Email)));
            Attachments = new RDOAttachments(m.Attachments.Select(a => new RDOAttachment(a is Storage.Attachment f ? f.FileName : ((Storage.Message)a).FileName)));
            // Outlook's "none" date stands for a message never sent.
            SentOn = m.SentOn?.LocalDateTime ?? new DateTime(4501, 1, 1);
            Body = m.BodyText;
        }
        public string ConversationTopic { get; }
        public string SenderName { get; }
        public string SenderEmailAddress { get; }
        public RDORecipients Recipients { get; }
        public RDOAttachments Attachments { get; }
        public DateTime SentOn { get; }
        public string Body { get; }
    }

    public class RDORecipient
    {
        internal RDORecipient(string name) { Name = name; }
        public string Name { get; }
    }

    public class RDOAttachment
    {
        internal RDOAttachment(string fileName) { FileName = fileName; }
        public string FileName { get; }
    }

    public class RDORecipients : IEnumerable
    {
        readonly List<RDORecipient> items;
        internal RDORecipients(IEnumerable<RDORecipient> items) { this.items = items.ToList(); }
        public int Count => items.Count;
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    public class RDOAttachments : IEnumerable
    {
        readonly List<RDOAttachment> items;
        internal RDOAttachments(IEnumerable<RDOAttachment> items) { this.items = items.ToList(); }
        public int Count => items.Count;
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }
}
