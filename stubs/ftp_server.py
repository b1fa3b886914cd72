# STAND-IN for the maker's update and upload servers: Debian's pyftpdlib serves the folder given
# (a copy of stubs/ftp) on 127.0.0.1:21 with the two logins that ShieldControl uses.
import sys
from pyftpdlib.authorizers import DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer

authorizer = DummyAuthorizer()
for user, password in (("FTP_USER", "FTP_PASSWORD"), ("<FTP_USER>", "<FTP_PASSWORD>")):
    authorizer.add_user(user, password, sys.argv[1], perm="elradfmwMT")
FTPHandler.authorizer = authorizer
FTPServer(("127.0.0.1", 21), FTPHandler).serve_forever()
