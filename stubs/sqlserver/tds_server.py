#!/usr/bin/env python3
"""Stand-in for SQL Server: not SQL Server, a small TDS server for the grid demo's tests and tries.

It speaks enough TDS 7.x for System.Data.SqlClient (PRELOGIN without encryption, LOGIN7, SQL batches
answered with their result set or an error) and hands each batch to SQLite, over a database made
from northwind.sql beside it. Any login is taken; SET statements are accepted and do nothing.
    python3 tds_server.py [--port 1433]
"""
import argparse, os, socket, socketserver, sqlite3, struct, threading

HERE = os.path.dirname(os.path.abspath(__file__))
PACKET = 4096
COLLATION = b"\x09\x04\xd0\x00\x34"


def b_varchar(text):
    data = text.encode("utf-16-le")
    return bytes([len(text)]) + data


def us_varchar(text):
    return struct.pack("<H", len(text)) + text.encode("utf-16-le")


class Session(socketserver.BaseRequestHandler):
    def setup(self):
        self.wide = True  # TDS 7.2 and later: 4-byte user types and 8-byte DONE counts
        self.db = sqlite3.connect(":memory:")
        with open(os.path.join(HERE, "northwind.sql"), encoding="utf-8") as f:
            self.db.executescript(f.read())

    def read_message(self):
        kind, data = None, b""
        while True:
            header = self.recv_exact(8)
            if header is None:
                return None, None
            kind, status, length = header[0], header[1], struct.unpack(">H", header[2:4])[0]
            data += self.recv_exact(length - 8) or b""
            if status & 1:
                return kind, data

    def recv_exact(self, n):
        buf = b""
        while len(buf) < n:
            chunk = self.request.recv(n - len(buf))
            if not chunk:
                return None
            buf += chunk
        return buf

    def send(self, payload, kind=0x04):
        chunks = [payload[i:i + PACKET - 8] for i in range(0, len(payload), PACKET - 8)] or [b""]
        for number, chunk in enumerate(chunks, 1):
            status = 1 if number == len(chunks) else 0
            self.request.sendall(struct.pack(">BBHHBB", kind, status, len(chunk) + 8, 0, number % 256, 0) + chunk)

    def done(self, status=0, count=0, token=0xFD):
        return struct.pack("<BHH", token, status, 0xC1) + struct.pack("<Q" if self.wide else "<I", count)

    def handle(self):
        while True:
            kind, data = self.read_message()
            if kind is None:
                return
            if kind == 0x12:
                self.send(self.prelogin())
            elif kind == 0x10:
                self.wide = struct.unpack("<I", data[4:8])[0] >= 0x72000000
                self.send(self.login_ack(data))
            elif kind == 0x01:
                self.send(self.batch(data))
            else:  # RPC and attention: nothing to run here
                self.send(self.done())

    def prelogin(self):
        options = [(0x00, b"\x0a\x00\x00\x00\x00\x00"), (0x01, b"\x02"), (0x02, b"\x00"),
                   (0x03, b"\x00\x00\x00\x00"), (0x04, b"\x00")]
        offset = len(options) * 5 + 1
        head, body = b"", b""
        for token, value in options:
            head += struct.pack(">BHH", token, offset + len(body), len(value))
            body += value
        return head + b"\xff" + body

    def login_ack(self, data):
        version = data[4:8]
        ack = b"\x01" + version[::-1] + b_varchar("Microsoft SQL Server") + b"\x0a\x00\x00\x00"
        out = b"\xad" + struct.pack("<H", len(ack)) + ack
        env = b"\x01" + b_varchar("Northwind") + b_varchar("master")
        out += b"\xe3" + struct.pack("<H", len(env)) + env
        env = b"\x04" + b_varchar(str(PACKET)) + b_varchar(str(PACKET))
        out += b"\xe3" + struct.pack("<H", len(env)) + env
        return out + self.done()

    def batch(self, data):
        if self.wide and len(data) >= 4:
            data = data[struct.unpack("<I", data[:4])[0]:]
        sql = data.decode("utf-16-le").strip()
        if sql.upper().startswith("SET ") or not sql:
            return self.done()
        try:
            cursor = self.db.execute(sql)
            rows = cursor.fetchall()
        except sqlite3.Error as error:
            return self.error(str(error)) + self.done(status=0x02)
        if cursor.description is None:
            self.db.commit()
            return self.done(status=0x10, count=max(cursor.rowcount, 0))
        return self.result_set([d[0] for d in cursor.description], rows)

    def error(self, message):
        body = struct.pack("<iBB", 50000, 1, 16) + us_varchar(message) + b_varchar("localhost") + b_varchar("")
        body += struct.pack("<I" if self.wide else "<H", 1)
        return b"\xaa" + struct.pack("<H", len(body)) + body

    def result_set(self, names, rows):
        kinds = []
        for i in range(len(names)):
            values = [r[i] for r in rows if r[i] is not None]
            if values and all(isinstance(v, int) for v in values):
                kinds.append("int")
            elif values and all(isinstance(v, (int, float)) for v in values):
                kinds.append("float")
            else:
                kinds.append("text")
        out = b"\x81" + struct.pack("<H", len(names))
        for name, kind in zip(names, kinds):
            out += struct.pack("<I" if self.wide else "<H", 0) + struct.pack("<H", 0x09)
            if kind == "int":
                out += b"\x26\x08"
            elif kind == "float":
                out += b"\x6d\x08"
            else:
                out += b"\xe7" + struct.pack("<H", 8000) + COLLATION
            out += b_varchar(name)
        for row in rows:
            out += b"\xd1"
            for value, kind in zip(row, kinds):
                if value is None:
                    out += b"\x00" if kind != "text" else b"\xff\xff"
                elif kind == "int":
                    out += b"\x08" + struct.pack("<q", value)
                elif kind == "float":
                    out += b"\x08" + struct.pack("<d", float(value))
                else:
                    text = str(value).encode("utf-16-le")
                    out += struct.pack("<H", len(text)) + text
        return out + self.done(status=0x10, count=len(rows))


class Server(socketserver.ThreadingTCPServer):
    allow_reuse_address = True
    daemon_threads = True


if __name__ == "__main__":
    parser = argparse.ArgumentParser()
    parser.add_argument("--port", type=int, default=1433)
    args = parser.parse_args()
    with Server(("127.0.0.1", args.port), Session) as server:
        server.serve_forever()
