#!/usr/bin/python3
"""Part of the FAT drive stand-in (see fatdrive.sh): shows a fusefat mount at another folder and
fills the two gaps of fusefat that stop the program's moves, as the kernel's vfat driver does:
chmod and chown succeed and change nothing (FAT keeps no Unix modes; Mono's File.Move copies a
file where a hard link is refused, and then sets its mode), and a folder is renamed by making the
new entry, moving its entries across in their order and removing the old one (fusefat's own folder
rename loses the folder's contents). All else goes to fusefat as it is, so the directory entries,
their order and the free slots they reuse are fusefat's, on the FAT image.
Usage: fatshim.py FUSEFAT_DIR MOUNT_DIR"""
import errno
import os
import sys

from fusepy import FUSE, FuseOSError, Operations


class Shim(Operations):
    def __init__(self, root):
        self.root = root

    def real(self, path):
        return self.root + path

    def getattr(self, path, fh=None):
        st = os.lstat(self.real(path))
        return {k: getattr(st, k) for k in ('st_mode', 'st_nlink', 'st_size', 'st_uid', 'st_gid', 'st_atime', 'st_mtime', 'st_ctime')}

    def statfs(self, path):
        st = os.statvfs(self.real(path))
        return {k: getattr(st, k) for k in ('f_bsize', 'f_frsize', 'f_blocks', 'f_bfree', 'f_bavail', 'f_files', 'f_ffree', 'f_favail', 'f_namemax')}

    def readdir(self, path, fh):
        return ['.', '..'] + os.listdir(self.real(path))

    def chmod(self, path, mode):
        return 0

    def chown(self, path, uid, gid):
        return 0

    def link(self, target, source):
        raise FuseOSError(errno.EPERM)

    def utimens(self, path, times=None):
        os.utime(self.real(path), times)

    def mkdir(self, path, mode):
        os.mkdir(self.real(path), mode)

    def rmdir(self, path):
        os.rmdir(self.real(path))

    def unlink(self, path):
        os.unlink(self.real(path))

    def rename(self, old, new):
        if not os.path.isdir(self.real(old)):
            return os.rename(self.real(old), self.real(new))
        times = os.stat(self.real(old))
        os.mkdir(self.real(new))
        for name in os.listdir(self.real(old)):
            self.rename(old + '/' + name, new + '/' + name)
        os.rmdir(self.real(old))
        os.utime(self.real(new), (times.st_atime, times.st_mtime))

    def create(self, path, mode, fi=None):
        return os.open(self.real(path), os.O_RDWR | os.O_CREAT | os.O_TRUNC, mode)

    def open(self, path, flags):
        return os.open(self.real(path), flags)

    def read(self, path, size, offset, fh):
        return os.pread(fh, size, offset)

    def write(self, path, data, offset, fh):
        return os.pwrite(fh, data, offset)

    def truncate(self, path, length, fh=None):
        os.truncate(self.real(path), length)

    def flush(self, path, fh):
        return 0

    def fsync(self, path, datasync, fh):
        return 0

    def release(self, path, fh):
        os.close(fh)


if __name__ == '__main__':
    FUSE(Shim(sys.argv[1]), sys.argv[2], foreground=False, nothreads=True, fsname='fatdrive', subtype='fatdrive')
