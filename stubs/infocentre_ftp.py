#!/usr/bin/python3
# Stand-in for the Info-Centre FTP server, which is not part of this project.
# The program reaches it through GP.dat (FtpPublicPath, FtpSite = the FTP user name, FtpPwdVisible)
# and through the fixed GlobConst addresses ftp://files.example/public_html/... (port 21), which
# an /etc/hosts line "127.0.0.1 files.example scoring-info.example" points at this machine.
# It serves ROOT read-write to one user. Like the real server, ROOT holds from the start the folders
# the program works under: public_html/doc/ (FtpPublicPath), public_html/CrashReports/ and
# public_html/download/IMGA/ (GlobConst). The password the program sends is its own encoding of
# FtpPwdVisible; give it with --password, or leave --password out to accept any password.
# Run with Debian's pyftpdlib (python3-pyftpdlib), e.g.:
#   /usr/bin/python3 stubs/infocentre_ftp.py --root /tmp/infocentre --port 21 --port 2121 --user syvevel
import argparse
import logging
import os

from pyftpdlib.authorizers import AuthenticationFailed, DummyAuthorizer
from pyftpdlib.handlers import FTPHandler
from pyftpdlib.servers import FTPServer


class AnyPasswordAuthorizer(DummyAuthorizer):
    """Accepts the known user with whatever password is sent."""

    def validate_authentication(self, username, password, handler):
        if not self.has_user(username):
            raise AuthenticationFailed('Authentication failed.')


def main():
    parser = argparse.ArgumentParser(description=__doc__)
    parser.add_argument('--root', required=True, help='folder served as the FTP root')
    parser.add_argument('--host', default='127.0.0.1')
    parser.add_argument('--port', type=int, action='append', help='port to listen on (repeatable)')
    parser.add_argument('--user', default='syvevel', help='FTP user name (the FtpSite value)')
    parser.add_argument('--password', help='password the program sends; any password when left out')
    args = parser.parse_args()

    for folder in ('public_html/doc', 'public_html/CrashReports', 'public_html/download/IMGA'):
        os.makedirs(os.path.join(args.root, folder), exist_ok=True)
    authorizer = DummyAuthorizer() if args.password is not None else AnyPasswordAuthorizer()
    authorizer.add_user(args.user, args.password or '', args.root, perm='elradfmwMT')
    handler = FTPHandler
    handler.authorizer = authorizer
    logging.basicConfig(level=logging.WARNING)

    ports = args.port or [21]
    # All servers share pyftpdlib's one IO loop, so serving the first serves them all.
    servers = [FTPServer((args.host, port), handler) for port in ports]
    print('Info-Centre FTP stand-in serving %s on %s port(s) %s' % (args.root, args.host, ports), flush=True)
    servers[0].serve_forever()


if __name__ == '__main__':
    main()
