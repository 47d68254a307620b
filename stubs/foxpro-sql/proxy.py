# Stand-in for the part of the Visual FoxPro ODBC driver that PostgreSQL lacks: FoxPro's SET NULL OFF /
# SET NULL ON. It sits between the program and PostgreSQL, passes the wire protocol through both ways
# unchanged, and turns those statements (in a simple query or in the Parse of an extended one) into one
# that does nothing; the schema's column defaults already give the blank values that SET NULL OFF asks
# for. Usage: proxy.py LISTEN_PORT POSTGRES_PORT (both on 127.0.0.1).
import re
import socket
import struct
import sys
import threading

SET_NULL = re.compile(rb"(^|;)(\s*)set\s+null\s+o(?:ff|n)\s*(?=;|$)", re.I)
NOTHING = b"DO 'BEGIN END'"
# Packets without a type byte that another such packet follows: the SSL and GSS encryption requests.
ENCRYPTION_REQUESTS = (80877103, 80877104)


def rewrite(query):
    return SET_NULL.sub(lambda m: m.group(1) + m.group(2) + NOTHING, query)


def receive(sock, size):
    data = b""
    while len(data) < size:
        part = sock.recv(size - len(data))
        if not part:
            raise ConnectionError
        data += part
    return data


def from_client(client, server):
    # The first packets (encryption requests, then the startup or cancel packet) have no type byte.
    code = ENCRYPTION_REQUESTS[0]
    while code in ENCRYPTION_REQUESTS:
        head = receive(client, 4)
        body = receive(client, struct.unpack("!i", head)[0] - 4)
        server.sendall(head + body)
        code = struct.unpack("!i", body[:4])[0]
    while True:
        kind = receive(client, 1)
        body = receive(client, struct.unpack("!i", receive(client, 4))[0] - 4)
        if kind == b"Q":
            body = rewrite(body[:-1]) + b"\0"
        elif kind == b"P":
            name, query, rest = body.split(b"\0", 2)
            body = name + b"\0" + rewrite(query) + b"\0" + rest
        server.sendall(kind + struct.pack("!i", len(body) + 4) + body)


def from_server(server, client):
    while True:
        data = server.recv(65536)
        if not data:
            raise ConnectionError
        client.sendall(data)


def pipe(direction, source, target):
    try:
        direction(source, target)
    except OSError:
        pass
    finally:
        for sock in (source, target):
            try:
                sock.shutdown(socket.SHUT_RDWR)
            except OSError:
                pass
        source.close()


def serve(listen_port, postgres_port):
    listener = socket.create_server(("127.0.0.1", listen_port))
    while True:
        client, _ = listener.accept()
        server = socket.create_connection(("127.0.0.1", postgres_port))
        threading.Thread(target=pipe, args=(from_client, client, server), daemon=True).start()
        threading.Thread(target=pipe, args=(from_server, server, client), daemon=True).start()


serve(int(sys.argv[1]), int(sys.argv[2]))
