#!/usr/bin/env python3
# STAND-IN for Microsoft SQL Server (which does not run here): a small TDS 7.4 server on 127.0.0.1
# that Mono's System.Data.SqlClient connects to ("Data Source=127.0.0.1,PORT"). It answers pre-login
# (no encryption), login, SQL batches and RPC calls (sp_executesql, as SqlCommand sends them with
# parameters), and runs the statements for real on in-memory databases: USE, CREATE DATABASE,
# CREATE TABLE, INSERT (values, @parameters, GETDATE()) and SELECT cols|* FROM table. Errors carry
# SQL Server's numbers: 208 missing table, 911 USE of a missing database, 913 a missing database in
# a three-part name, 1801, 2714, 207, 137, 515, 8152, 102. Any login is accepted.
# Usage: python3 tds_server.py [--port N] [--timeout SECONDS] [--db NAME ...]
# Prints "listening on 127.0.0.1:PORT", stops after the timeout (or SIGTERM) and prints every table.
import argparse, datetime, re, signal, socket, socketserver, struct, sys, threading

LOCK = threading.Lock()
DBS = {"master": {}}          # database -> table -> {"cols": [(name, type, size, nullable, identity)], "rows": [], "next": 1}
COLLATION = bytes([0x09, 0x04, 0xD0, 0x00, 0x34])


class SqlError(Exception):
    def __init__(self, number, text, cls=16):
        super().__init__(text)
        self.number, self.cls = number, cls


def bvarchar(s):
    return bytes([len(s)]) + s.encode("utf-16-le")


def usvarchar(s):
    return struct.pack("<H", len(s)) + s.encode("utf-16-le")


def done(token=0xFD, status=0, curcmd=0, count=None):
    return struct.pack("<BHHQ", token, status | (0x10 if count is not None else 0), curcmd, count or 0)


def envchange(kind, new, old):
    body = bytes([kind]) + bvarchar(new) + bvarchar(old)
    return struct.pack("<BH", 0xE3, len(body)) + body


def message(token, number, text, cls, state=1):
    body = struct.pack("<iBB", number, state, cls) + usvarchar(text) + bvarchar("TDSSTANDIN") + bvarchar("") + struct.pack("<i", 1)
    return struct.pack("<BH", token, len(body)) + body


# ---------- SQL ----------
TOKEN = re.compile(r"\s*(?:(\[(?:[^\]]|\]\])*\])|(N?'(?:[^']|'')*')|(@\w+)|(-?\d+(?:\.\d+)?)|(\w+)|(.))", re.S)


def tokenize(sql):
    out, pos, sql = [], 0, sql.strip().rstrip(";")
    while pos < len(sql):
        m = TOKEN.match(sql, pos)
        if not m or m.end() == pos:
            break
        pos = m.end()
        br, st, par, num, word, ch = m.groups()
        if br: out.append(("id", br[1:-1].replace("]]", "]")))
        elif st: out.append(("val", st[st.index("'") + 1:-1].replace("''", "'")))
        elif par: out.append(("par", par.lower()))
        elif num: out.append(("val", float(num) if "." in num else int(num)))
        elif word: out.append(("word", word))
        elif ch.strip(): out.append(("ch", ch))
    return out


class Parser:
    def __init__(self, sql):
        self.t, self.i = tokenize(sql), 0

    def peek(self, k=0):
        return self.t[self.i + k] if self.i + k < len(self.t) else ("end", "")

    def next(self):
        tok = self.peek()
        if tok[0] == "end":
            raise SqlError(102, "Incorrect syntax near the end of the statement.", 15)
        self.i += 1
        return tok

    def accept(self, word):
        k, v = self.peek()
        if k in ("word", "ch") and str(v).upper() == word:
            self.i += 1
            return True
        return False

    def expect(self, word):
        if not self.accept(word):
            raise SqlError(102, "Incorrect syntax near '%s'." % self.peek()[1], 15)

    def name(self):
        k, v = self.next()
        if k not in ("id", "word"):
            raise SqlError(102, "Incorrect syntax near '%s'." % v, 15)
        return v

    def dotted(self):
        parts = [self.name()]
        while self.accept("."):
            parts.append("" if self.peek() == ("ch", ".") else self.name())
        return parts

    def list(self, item):
        self.expect("(")
        items = [item()]
        while self.accept(","):
            items.append(item())
        self.expect(")")
        return items


class Session:
    def __init__(self):
        self.db = "master"

    def table(self, parts, must_exist=True):
        if len(parts) > 3:
            raise SqlError(117, "The object name '%s' contains more than the maximum number of prefixes." % ".".join(parts), 15)
        db = parts[0] if len(parts) == 3 else self.db
        if db not in DBS:
            raise SqlError(913, "Could not find database '%s'. Database may not be activated yet or may be in transition." % db)
        name = parts[-1]
        if must_exist and name not in DBS[db]:
            raise SqlError(208, "Invalid object name '%s'." % ".".join(parts))
        return DBS[db], name

    def execute(self, sql, params):
        """Runs one statement; returns (tokens before the result, columns, rows, count, curcmd)."""
        p = Parser(sql)
        with LOCK:
            if p.accept("USE"):
                db = p.name()
                if db not in DBS:
                    raise SqlError(911, "Database '%s' does not exist. Make sure that the name is entered correctly." % db)
                old, self.db = self.db, db
                return envchange(1, db, old) + message(0xAB, 5701, "Changed database context to '%s'." % db, 0), None, None, None, 0xE2
            if p.accept("CREATE"):
                if p.accept("DATABASE"):
                    db = p.name()
                    if db in DBS:
                        raise SqlError(1801, "Database '%s' already exists. Choose a different database name." % db)
                    DBS[db] = {}
                    return b"", None, None, None, 0xE2
                p.expect("TABLE")
                dbt, name = self.table(p.dotted(), False)
                if name in dbt:
                    raise SqlError(2714, "There is already an object named '%s' in the database." % name)
                cols = p.list(lambda: self.column(p))
                dbt[name] = {"cols": cols, "rows": [], "next": 1}
                return b"", None, None, None, 0xC6
            if p.accept("INSERT"):
                p.accept("INTO")
                dbt, name = self.table(p.dotted())
                tab = dbt[name]
                names = p.list(p.name) if p.peek() == ("ch", "(") else [c[0] for c in tab["cols"] if not c[4]]
                p.expect("VALUES")
                values = p.list(lambda: self.value(p, params))
                self.insert(tab, names, values)
                return b"", None, None, 1, 0xC3
            if p.accept("SELECT"):
                wanted = None if p.accept("*") else [p.name()]
                while wanted and p.accept(","):
                    wanted.append(p.name())
                p.expect("FROM")
                dbt, name = self.table(p.dotted())
                cols = dbt[name]["cols"]
                idx = []
                for w in wanted or [c[0] for c in cols]:
                    hit = [i for i, c in enumerate(cols) if c[0].lower() == w.lower()]
                    if not hit:
                        raise SqlError(207, "Invalid column name '%s'." % w)
                    idx.append(hit[0])
                return b"", [cols[i] for i in idx], [[r[i] for i in idx] for r in dbt[name]["rows"]], None, 0xC1
            raise SqlError(102, "Incorrect syntax near '%s'." % p.peek()[1], 15)

    @staticmethod
    def column(p):
        name, ctype, size, nullable, ident = p.name(), p.name().lower(), None, True, False
        if p.accept("("):
            size = p.next()[1]
            size = -1 if str(size).upper() == "MAX" else size
            p.expect(")")
        while p.peek() not in (("ch", ","), ("ch", ")")):
            if p.accept("IDENTITY"):
                ident = True
                if p.peek() == ("ch", "("):
                    p.list(p.next)
            elif p.accept("NOT"):
                p.expect("NULL")
                nullable = False
            elif not p.accept("NULL"):
                p.next()
        return (name, ctype, size, nullable, ident)

    @staticmethod
    def value(p, params):
        k, v = p.next()
        if k == "par":
            if v not in params:
                raise SqlError(137, 'Must declare the scalar variable "%s".' % v, 15)
            return params[v]
        if k == "word" and v.upper() == "GETDATE":
            p.expect("(")
            p.expect(")")
            return datetime.datetime.now()
        if k == "word" and v.upper() == "NULL":
            return None
        if k == "val":
            return v
        raise SqlError(102, "Incorrect syntax near '%s'." % v, 15)

    @staticmethod
    def insert(tab, names, values):
        if len(names) != len(values):
            raise SqlError(109, "There are more columns in the INSERT statement than values specified in the VALUES clause.", 15)
        given = {n.lower(): v for n, v in zip(names, values)}
        row = []
        for name, ctype, size, nullable, ident in tab["cols"]:
            if ident:
                if name.lower() in given:
                    raise SqlError(544, "Cannot insert explicit value for identity column in table when IDENTITY_INSERT is set to OFF.")
                v = tab["next"]
            else:
                v = given.pop(name.lower(), None)
                if v is None and not nullable:
                    raise SqlError(515, "Cannot insert the value NULL into column '%s'; column does not allow nulls. INSERT fails." % name)
                if v is not None and ctype in ("int", "bigint", "smallint", "tinyint", "bit"):
                    v = int(v)
                elif v is not None and ctype in ("nvarchar", "varchar", "nchar", "char"):
                    v = str(v)
                    if size not in (None, -1) and len(v) > size:
                        raise SqlError(8152, "String or binary data would be truncated.")
            row.append(v)
        for extra in given:
            if not any(c[0].lower() == extra for c in tab["cols"]):
                raise SqlError(207, "Invalid column name '%s'." % extra)
        tab["rows"].append(row)
        tab["next"] += any(c[4] for c in tab["cols"])


# ---------- TDS values ----------
def read_value(b, i):
    """Reads one RPC parameter's TYPE_INFO and value; returns (value, next index)."""
    t = b[i]; i += 1
    fixed = {0x30: ("<B", 1), 0x32: ("<B", 1), 0x34: ("<h", 2), 0x38: ("<i", 4), 0x7F: ("<q", 8), 0x3E: ("<d", 8)}
    if t in fixed:
        f, n = fixed[t]
        return struct.unpack_from(f, b, i)[0], i + n
    if t in (0x26, 0x68, 0x6D, 0x6F):            # INTN, BITN, FLTN, DATETIMN
        i += 1
        n = b[i]; i += 1
        raw = b[i:i + n]
        if n == 0:
            return None, i
        if t == 0x6D:
            return struct.unpack("<d" if n == 8 else "<f", raw)[0], i + n
        if t == 0x6F:
            days, ticks = struct.unpack("<ii", raw) if n == 8 else struct.unpack("<HH", raw)
            return datetime.datetime(1900, 1, 1) + datetime.timedelta(days=days, milliseconds=ticks * 10 / 3 if n == 8 else ticks * 60000), i + n
        return int.from_bytes(raw, "little", signed=True), i + n
    if t in (0xE7, 0xEF, 0xA7, 0xAF):            # NVARCHAR, NCHAR, VARCHAR, CHAR
        maxlen = struct.unpack_from("<H", b, i)[0]; i += 7
        enc = "utf-16-le" if t in (0xE7, 0xEF) else "latin-1"
        if maxlen == 0xFFFF:                     # PLP (max)
            total = struct.unpack_from("<Q", b, i)[0]; i += 8
            if total == 0xFFFFFFFFFFFFFFFF:
                return None, i
            data = b""
            while True:
                n = struct.unpack_from("<I", b, i)[0]; i += 4
                if n == 0:
                    return data.decode(enc), i
                data += b[i:i + n]; i += n
        n = struct.unpack_from("<H", b, i)[0]; i += 2
        return (None, i) if n == 0xFFFF else (b[i:i + n].decode(enc), i + n)
    raise SqlError(8009, "The incoming RPC parameter type 0x%02X is not supported." % t)


def colmetadata(cols):
    out = struct.pack("<BH", 0x81, len(cols))
    for name, ctype, size, nullable, ident in cols:
        out += struct.pack("<IH", 0, 0x01 if nullable else 0)
        if ctype in ("int", "smallint", "tinyint", "bigint", "bit", "datetime"):     # NOT NULL: fixed INT4/INT8/DATETIME
            big = ctype in ("bigint", "datetime")
            out += bytes([0x6F if ctype == "datetime" else 0x26, 8 if big else 4]) if nullable else bytes([{"bigint": 0x7F, "datetime": 0x3D}.get(ctype, 0x38)])
        else:
            out += bytes([0xE7]) + struct.pack("<H", 8000 if size in (None, -1) or size > 4000 else size * 2) + COLLATION
        out += bvarchar(name)
    return out


def row(cols, values):
    out = b"\xD1"
    for (name, ctype, size, nullable, ident), v in zip(cols, values):
        if ctype in ("int", "smallint", "tinyint", "bigint", "bit"):
            n = 8 if ctype == "bigint" else 4
            out += b"\x00" if v is None else bytes([n] if nullable else []) + int(v).to_bytes(n, "little", signed=True)
        elif ctype == "datetime":
            if v is None:
                out += b"\x00"
            else:
                d = v - datetime.datetime(1900, 1, 1)
                out += (b"\x08" if nullable else b"") + struct.pack("<iI", d.days, round((d.seconds + d.microseconds / 1e6) * 300))
        else:
            s = None if v is None else str(v).encode("utf-16-le")
            out += b"\xFF\xFF" if s is None else struct.pack("<H", len(s)) + s
    return out


# ---------- connection ----------
class Handler(socketserver.BaseRequestHandler):
    def recv_message(self):
        data, kind, self.reset = b"", None, False
        while True:
            head = self.recv_exact(8)
            if head is None:
                return None, None
            kind, status, length = head[0], head[1], struct.unpack(">H", head[2:4])[0]
            self.reset |= bool(status & 0x18)      # a pooled connection taken again: back to the login's database
            data += self.recv_exact(length - 8) or b""
            if status & 0x01:
                return kind, data

    def recv_exact(self, n):
        buf = b""
        while len(buf) < n:
            chunk = self.request.recv(n - len(buf))
            if not chunk:
                return None
            buf += chunk
        return buf

    def send(self, payload, size=4096):
        pid, chunks = 1, [payload[i:i + size - 8] for i in range(0, len(payload), size - 8)] or [b""]
        for k, c in enumerate(chunks):
            last = k == len(chunks) - 1
            self.request.sendall(struct.pack(">BBHHBB", 0x04, 1 if last else 0, len(c) + 8, 51, pid & 0xFF, 0) + c)
            pid += 1

    def handle(self):
        self.request.settimeout(SERVER_TIMEOUT)
        session = Session()
        try:
            while True:
                kind, data = self.recv_message()
                if kind is None:
                    return
                if kind == 0x12:
                    self.send(self.prelogin())
                elif kind == 0x10:
                    self.send(envchange(1, "master", "") + message(0xAB, 5701, "Changed database context to 'master'.", 0)
                              + envchange(4, "4096", "4096") + b"\xE3\x08\x00\x07\x05" + COLLATION + b"\x00"
                              + b"\xAD" + struct.pack("<H", 1 + 4 + 1 + 2 * len("Microsoft SQL Server") + 4)
                              + b"\x01\x74\x00\x00\x04" + bvarchar("Microsoft SQL Server") + bytes([11, 0, 0, 0])
                              + done())
                elif kind in (0x01, 0x03):
                    pre = b""
                    if self.reset:
                        pre, session.db = b"\xE3\x03\x00\x12\x00\x00" + envchange(1, "master", session.db), "master"
                    self.send(pre + (self.batch(session, data) if kind == 0x01 else self.rpc(session, data)))
                elif kind == 0x06:                   # attention (a cancelled command)
                    self.send(done(status=0x20))
        except (OSError, socket.timeout):
            return

    @staticmethod
    def prelogin():
        opts = [(0, bytes([11, 0, 0x0C, 0x38, 0, 0])), (1, b"\x02"), (2, b"\x00"), (3, b""), (4, b"\x00")]
        off, head, body = 5 * len(opts) + 1, b"", b""
        for tok, val in opts:
            head += struct.pack(">BHH", tok, off + len(body), len(val))
            body += val
        return head + b"\xFF" + body

    def run(self, session, sql, params, token):
        try:
            pre, cols, rows, count, curcmd = session.execute(sql, params)
            if cols is not None:
                pre += colmetadata(cols) + b"".join(row(cols, r) for r in rows)
                count = len(rows)
            return pre + done(token, 0, curcmd, count)
        except SqlError as e:
            return message(0xAA, e.number, str(e), e.cls) + done(token, 0x02)

    def batch(self, session, data):
        data = data[struct.unpack_from("<I", data)[0]:]
        return self.run(session, data.decode("utf-16-le"), {}, 0xFD)

    def rpc(self, session, data):
        b = data[struct.unpack_from("<I", data)[0]:]
        n = struct.unpack_from("<H", b)[0]
        if n == 0xFFFF:
            proc, i = struct.unpack_from("<H", b, 2)[0], 4
        else:
            proc, i = b[2:2 + 2 * n].decode("utf-16-le").lower(), 2 + 2 * n
        i += 2
        values = []
        try:
            while i < len(b):
                name = b[i + 1:i + 1 + 2 * b[i]].decode("utf-16-le").lower()
                i += 2 + 2 * b[i]
                v, i = read_value(b, i)
                values.append((name, v))
            if proc not in (10, "sp_executesql"):
                raise SqlError(2812, "Could not find stored procedure '%s'." % proc)
        except SqlError as e:
            return message(0xAA, e.number, str(e), e.cls) + done(0xFE, 0x02)
        params = {k: v for k, v in values[2:]}
        return self.run(session, values[0][1], params, 0xFF) + b"\x79" + struct.pack("<i", 0) + done(0xFE, 0, 0xE0)


def dump():
    with LOCK:
        for db, tables in DBS.items():
            for name, tab in tables.items():
                print("[%s].[dbo].[%s] %s" % (db, name, [c[0] for c in tab["cols"]]))
                for r in tab["rows"]:
                    print("  ", [str(v) for v in r])
    sys.stdout.flush()


if __name__ == "__main__":
    ap = argparse.ArgumentParser()
    ap.add_argument("--port", type=int, default=0)
    ap.add_argument("--timeout", type=float, default=600)
    ap.add_argument("--db", action="append", default=[])
    a = ap.parse_args()
    SERVER_TIMEOUT = a.timeout
    for name in a.db:
        DBS[name] = {}
    socketserver.ThreadingTCPServer.allow_reuse_address = True
    socketserver.ThreadingTCPServer.daemon_threads = True
    srv = socketserver.ThreadingTCPServer(("127.0.0.1", a.port), Handler)
    print("listening on 127.0.0.1:%d" % srv.server_address[1], flush=True)
    signal.signal(signal.SIGTERM, lambda *_: threading.Thread(target=srv.shutdown).start())
    timer = threading.Timer(a.timeout, srv.shutdown)
    timer.daemon = True
    timer.start()
    try:
        srv.serve_forever()
    except KeyboardInterrupt:
        pass
    dump()
    sys.exit(0)
