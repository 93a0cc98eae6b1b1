#!/usr/bin/env python3
"""Stand-in for a GPS receiver on a serial port: makes a pseudo-terminal linked at PORT and writes
NMEA 0183 GGA and RMC sentences to it once a second, from the position given, or no-fix sentences
with --no-fix. Stop it with Ctrl+C or a kill; the link goes with it."""
import argparse, os, signal, sys, termios, time, tty

def sentence(body):
    checksum = 0
    for c in body:
        checksum ^= ord(c)
    return "$%s*%02X\r\n" % (body, checksum)

def ddmm(value, hemispheres, width):
    minutes = round(abs(value) * 60, 4)
    degrees = int(minutes // 60)
    return "%0*d%07.4f" % (width, degrees, minutes - degrees * 60), hemispheres[value < 0]

def sentences(a, now):
    clock, date = time.strftime("%H%M%S", now), time.strftime("%d%m%y", now)
    if a.no_fix:
        return [sentence("GPGGA,%s.00,,,,,0,00,,,M,,M,," % clock), sentence("GPRMC,%s.00,V,,,,,,,%s,,,N" % (clock, date))]
    lat, ns = ddmm(a.lat, "NS", 2)
    lon, ew = ddmm(a.lon, "EW", 3)
    knots = a.speed / 1.852
    return [sentence("GPGGA,%s.00,%s,%s,%s,%s,1,08,0.9,%.1f,M,0.0,M,," % (clock, lat, ns, lon, ew, a.alt)),
            sentence("GPRMC,%s.00,A,%s,%s,%s,%s,%.2f,%.1f,%s,,,A" % (clock, lat, ns, lon, ew, knots, a.course, date))]

def main():
    p = argparse.ArgumentParser(description=__doc__)
    p.add_argument("--port", default="/dev/ttyUSB0", help="the link to make (default /dev/ttyUSB0)")
    p.add_argument("--lat", type=float, default=35.6892, help="degrees, south negative")
    p.add_argument("--lon", type=float, default=51.3890, help="degrees, west negative")
    p.add_argument("--alt", type=float, default=1190.0, help="metres")
    p.add_argument("--speed", type=float, default=0.0, help="km/h")
    p.add_argument("--course", type=float, default=0.0, help="degrees")
    p.add_argument("--no-fix", action="store_true", help="send sentences without a fix")
    a = p.parse_args()
    master, slave = os.openpty()
    tty.setraw(slave)
    if os.path.lexists(a.port):
        os.remove(a.port)
    os.symlink(os.ttyname(slave), a.port)
    signal.signal(signal.SIGTERM, lambda *_: sys.exit(0))
    try:
        while True:
            # Like a serial line, what nobody has read by the next second is lost.
            termios.tcflush(slave, termios.TCIFLUSH)
            os.write(master, "".join(sentences(a, time.gmtime())).encode("ascii"))
            time.sleep(1)
    except KeyboardInterrupt:
        pass
    finally:
        os.remove(a.port)

main()
