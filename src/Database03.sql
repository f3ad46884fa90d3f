CREATE TABLE kitab_masteru (bid INTEGER PRIMARY KEY, kitab TEXT);
CREATE TABLE hadith_masteru (id INTEGER PRIMARY KEY, bid INTEGER, hid INTEGER, htext TEXT);
INSERT INTO kitab_masteru VALUES (1, 'كتاب الإيمان'), (2, 'كتاب العلم'), (3, 'كتاب الأدب');
INSERT INTO hadith_masteru VALUES
(1, 1, 1, 'إنما الأعمال بالنيات وإنما لكل امرئ ما نوى'),
(2, 1, 2, 'المسلم من سلم المسلمون من لسانه ويده'),
(3, 1, 3, 'لا يؤمن أحدكم حتى يحب لأخيه ما يحب لنفسه'),
(4, 2, 1, 'من يرد الله به خيرا يفقهه في الدين'),
(5, 2, 2, 'بلغوا عني ولو آية'),
(6, 3, 1, 'من كان يؤمن بالله واليوم الآخر فليقل خيرا أو ليصمت'),
(7, 3, 2, 'ليس الشديد بالصرعة إنما الشديد الذي يملك نفسه عند الغضب');
