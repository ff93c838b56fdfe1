#!/usr/bin/python3
"""Stand-in for the hospital's Windows FTP server, which can't be had here.

Hands on to Debian's python3-pyftpdlib. Like the Windows server, it answers MKD under a
folder that does not exist with "The system cannot find the path specified.", the reply
that the page reads to make the patient's folder first.

Usage: ftp_standin.py ROOT PORT USER PASSWORD  (serves ROOT, which holds PatientDocs/, on 127.0.0.1)
"""
import os
import sys

from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer


class WindowsLikeHandler(FTPHandler):
    def ftp_MKD(self, path):
        if not os.path.isdir(os.path.dirname(path.rstrip("/"))):
            self.respond("550 The system cannot find the path specified.")
            return
        return FTPHandler.ftp_MKD(self, path)


root, port, user, password = sys.argv[1:5]
os.makedirs(os.path.join(root, "PatientDocs"), exist_ok=True)
authorizer = DummyAuthorizer()
authorizer.add_user(user, password, root, perm="elradfmw")
WindowsLikeHandler.authorizer = authorizer
FTPServer(("127.0.0.1", int(port)), WindowsLikeHandler).serve_forever()
