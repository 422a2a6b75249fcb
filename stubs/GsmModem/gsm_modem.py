#!/usr/bin/env python3
# STAND-IN for a GSM phone installed as a modem on a serial port (text-mode SMS over AT commands).
# Run behind socat, which gives it a pseudo-terminal the program opens as its serial port:
#   socat -T 30 pty,raw,echo=0,wait-slave,link=/tmp/x/modem EXEC:"python3 gsm_modem.py /tmp/x/sms.txt"
# Answers AT, ATE0, ATI, AT+CMGF=1 and AT+CMGS="<number>" (then the text up to Ctrl-Z); every
# text sent is appended to the outbox file as "<number>|<text>" on one line (newlines kept as \n).
import os, re, sys

outbox = sys.argv[1]
text_mode = False
sent = 0


def out(s):
    os.write(1, s.encode())


def read_until(stops):
    buf = b""
    while True:
        c = os.read(0, 1)
        if not c:
            sys.exit(0)
        if c in stops:
            return buf.decode(errors="replace"), c
        buf += c


while True:
    line, _ = read_until(b"\r")
    cmd = line.strip().upper()
    if cmd in ("AT", "ATE0", "ATZ"):
        out("\r\nOK\r\n")
    elif cmd == "ATI":
        out("\r\nGSM stand-in modem\r\nOK\r\n")
    elif cmd in ("AT+CMGF=1", "AT+CMGF=0"):
        text_mode = cmd.endswith("1")
        out("\r\nOK\r\n")
    elif cmd.startswith("AT+CMGS="):
        number = line.strip()[8:].strip('"')
        if not text_mode or not re.fullmatch(r"\+?[0-9]{3,20}", number):
            out("\r\nERROR\r\n")
            continue
        out("\r\n> ")
        text, stop = read_until(b"\x1a\x1b")
        if stop == b"\x1b":
            out("\r\nOK\r\n")
            continue
        with open(outbox, "a") as f:
            f.write(number + "|" + text.replace("\r\n", "\n").replace("\r", "\n").replace("\n", "\\n") + "\n")
        sent += 1
        out("\r\n+CMGS: %d\r\n\r\nOK\r\n" % sent)
    elif cmd:
        out("\r\nERROR\r\n")
