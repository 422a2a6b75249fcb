#!/usr/bin/env python3
# STAND-IN for an SMTP mail server: listens on 127.0.0.1 only and keeps every mail it accepts.
#   python3 smtp_sink.py OUTBOX_DIR [IDLE_SECONDS]
# Prints the port it listens on (chosen by the system) as its first line, then serves one session
# at a time; each mail is written to OUTBOX_DIR/mail<N>.eml (envelope lines "X-Envelope-From:" and
# "X-Envelope-To:" first, then the DATA as received). Stops after IDLE_SECONDS (default 30) idle.
import os, socket, sys

outbox = sys.argv[1]
idle = float(sys.argv[2]) if len(sys.argv) > 2 else 30
server = socket.socket()
server.bind(("127.0.0.1", 0))
server.listen(5)
server.settimeout(idle)
print(server.getsockname()[1], flush=True)
count = 0


def session(conn):
    global count
    f = conn.makefile("rb")
    send = lambda s: conn.sendall((s + "\r\n").encode())
    sender, rcpts = None, []
    send("220 127.0.0.1 SMTP sink ready")
    for raw in f:
        line = raw.decode(errors="replace").rstrip("\r\n")
        verb = line[:4].upper()
        if verb in ("HELO", "EHLO"):
            send("250 127.0.0.1")
        elif line.upper().startswith("MAIL FROM:"):
            sender, rcpts = line[10:].strip(), []
            send("250 OK")
        elif line.upper().startswith("RCPT TO:"):
            if sender is None:
                send("503 need MAIL first")
            else:
                rcpts.append(line[8:].strip())
                send("250 OK")
        elif verb == "DATA":
            if not rcpts:
                send("503 need RCPT first")
                continue
            send("354 end with <CRLF>.<CRLF>")
            data = []
            for raw in f:
                text = raw.decode(errors="replace").rstrip("\r\n")
                if text == ".":
                    break
                data.append(text[1:] if text.startswith("..") else text)
            count += 1
            with open(os.path.join(outbox, "mail%d.eml" % count), "w") as out:
                out.write("X-Envelope-From: %s\nX-Envelope-To: %s\n" % (sender, ", ".join(rcpts)))
                out.write("\n".join(data) + "\n")
            sender, rcpts = None, []
            send("250 OK queued as %d" % count)
        elif verb == "RSET":
            sender, rcpts = None, []
            send("250 OK")
        elif verb == "NOOP":
            send("250 OK")
        elif verb == "QUIT":
            send("221 bye")
            return
        else:
            send("502 command not implemented")


while True:
    try:
        conn, _ = server.accept()
    except socket.timeout:
        break
    with conn:
        conn.settimeout(idle)
        try:
            session(conn)
        except (socket.timeout, OSError):
            pass
