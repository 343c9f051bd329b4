# Local servers for the tests, on 127.0.0.1 only: "ftp DIR" (user "user", password "pass",
# files land in DIR) or "smtp DIR" (each mail is saved in DIR as envelope + message).
# Prints the port it listens on, then serves until killed.
import sys, os

mode, folder = sys.argv[1], sys.argv[2]
if mode == "ftp":
    from pyftpdlib.authorizers import DummyAuthorizer
    from pyftpdlib.handlers import FTPHandler
    from pyftpdlib.servers import FTPServer
    auth = DummyAuthorizer()
    auth.add_user("user", "pass", folder, perm="elradfmw")
    FTPHandler.authorizer = auth
    server = FTPServer(("127.0.0.1", 0), FTPHandler)
    print(server.address[1], flush=True)
    server.serve_forever()
else:
    import asyncio, socket
    from aiosmtpd.smtp import SMTP

    class Saver:
        count = 0
        async def handle_DATA(self, server, session, envelope):
            Saver.count += 1
            with open(os.path.join(folder, "mail%d.txt" % Saver.count), "wb") as f:
                f.write(("FROM %s\nRCPT %s\n\n" % (envelope.mail_from, " ".join(envelope.rcpt_tos))).encode())
                f.write(envelope.original_content)
            return "250 OK"

    async def main():
        sock = socket.socket()
        sock.bind(("127.0.0.1", 0))
        loop = asyncio.get_running_loop()
        server = await loop.create_server(lambda: SMTP(Saver()), sock=sock)
        print(sock.getsockname()[1], flush=True)
        await server.serve_forever()

    asyncio.run(main())
