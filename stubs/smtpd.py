# Stand-in for the recipients' and the relay's mail server: an SMTP server (Debian's
# python3-aiosmtpd) that keeps the bytes of each DATA exactly as received, one file per message
# in the maildir's new/ folder, as a mail server's mailbox does.
# Usage: python3 smtpd.py HOST PORT MAILDIR
import os
import sys
import time
import uuid

from aiosmtpd.controller import Controller


class RawMaildir:
    def __init__(self, maildir):
        self.maildir = maildir

    async def handle_DATA(self, server, session, envelope):
        name = f"{time.time():.6f}.{uuid.uuid4().hex}"
        temporary = os.path.join(self.maildir, "tmp", name)
        with open(temporary, "wb") as message:
            message.write(envelope.original_content)
        os.rename(temporary, os.path.join(self.maildir, "new", name))
        return "250 Message accepted for delivery"


host, port, maildir = sys.argv[1], int(sys.argv[2]), sys.argv[3]
Controller(RawMaildir(maildir), hostname=host, port=port).start()
while True:
    time.sleep(3600)
